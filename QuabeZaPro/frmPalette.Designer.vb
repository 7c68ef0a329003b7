Partial Class frmPalette
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPalette))
        Me.pnWhite = New System.Windows.Forms.Panel()
        Me.pnWhite_r = New System.Windows.Forms.Panel()
        Me.pnWhite_l = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.menuMain = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuAlwaysOnTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuAutoHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu4patch = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu16patch = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSlim = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHuge = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuCustom = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMode_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMode_Saturated = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMode_DuoColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuColorBlend = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSortBy = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSortByHue = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSortBySaturation = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSortByBrightness = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSortByR = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSortByG = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSortByB = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuShowRGB = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShowHEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShowHSB = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShowCMYK = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit_3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuTheme = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTheme_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTheme_Black = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuGettingStarted = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuInfo_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnTopControl = New System.Windows.Forms.Panel()
        Me.cmdMinimize = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.pnFrame_r_top = New System.Windows.Forms.Panel()
        Me.pnFrame_l_top = New System.Windows.Forms.Panel()
        Me.pnFrame_t = New System.Windows.Forms.Panel()
        Me.pnFrame_t_l = New System.Windows.Forms.Panel()
        Me.pnFrame_t_r = New System.Windows.Forms.Panel()
        Me.pnBottControl = New System.Windows.Forms.Panel()
        Me.cmdGenerate = New System.Windows.Forms.Button()
        Me.cmdUndo = New System.Windows.Forms.Button()
        Me.cmdRedo = New System.Windows.Forms.Button()
        Me.lbBottLogo = New System.Windows.Forms.Label()
        Me.tbStatus = New System.Windows.Forms.TextBox()
        Me.lbL = New System.Windows.Forms.Label()
        Me.pnFrame_l = New System.Windows.Forms.Panel()
        Me.pnFrame_r = New System.Windows.Forms.Panel()
        Me.lbC = New System.Windows.Forms.Label()
        Me.pnFrame_b = New System.Windows.Forms.Panel()
        Me.pnFrame_b_l = New System.Windows.Forms.Panel()
        Me.pnFrame_b_r = New System.Windows.Forms.Panel()
        Me.pbCurrentColor = New System.Windows.Forms.PictureBox()
        Me.trackL = New System.Windows.Forms.TrackBar()
        Me.cmdEyeDropper = New System.Windows.Forms.Button()
        Me.trackC = New System.Windows.Forms.TrackBar()
        Me.pnWhite.SuspendLayout()
        Me.menuMain.SuspendLayout()
        Me.pnTopControl.SuspendLayout()
        Me.pnFrame_t.SuspendLayout()
        Me.pnBottControl.SuspendLayout()
        Me.pnFrame_b.SuspendLayout()
        CType(Me.pbCurrentColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnWhite
        '
        Me.pnWhite.Controls.Add(Me.pnWhite_r)
        Me.pnWhite.Controls.Add(Me.pnWhite_l)
        Me.pnWhite.Controls.Add(Me.Button1)
        Me.pnWhite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnWhite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnWhite.Location = New System.Drawing.Point(0, 38)
        Me.pnWhite.Name = "pnWhite"
        Me.pnWhite.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.pnWhite.Size = New System.Drawing.Size(MINWIDTH, 244)
        Me.pnWhite.TabIndex = 11
        '
        'pnWhite_r
        '
        Me.pnWhite_r.BackgroundImage = CType(resources.GetObject("pnWhite_r.BackgroundImage"), System.Drawing.Image)
        Me.pnWhite_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnWhite_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnWhite_r.Location = New System.Drawing.Point(331, 1)
        Me.pnWhite_r.Name = "pnWhite_r"
        Me.pnWhite_r.Size = New System.Drawing.Size(9, 242)
        Me.pnWhite_r.TabIndex = 1
        '
        'pnWhite_l
        '
        Me.pnWhite_l.BackgroundImage = CType(resources.GetObject("pnWhite_l.BackgroundImage"), System.Drawing.Image)
        Me.pnWhite_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnWhite_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnWhite_l.Location = New System.Drawing.Point(0, 1)
        Me.pnWhite_l.Name = "pnWhite_l"
        Me.pnWhite_l.Size = New System.Drawing.Size(9, 242)
        Me.pnWhite_l.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(132, 215)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'menuMain
        '
        Me.menuMain.BackColor = System.Drawing.Color.Transparent
        Me.menuMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.menuMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuLayout, Me.menuEdit, Me.menuInfo})
        Me.menuMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.menuMain.Location = New System.Drawing.Point(9, 9)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Padding = New System.Windows.Forms.Padding(0)
        Me.menuMain.Size = New System.Drawing.Size(322, 29)
        Me.menuMain.TabIndex = 13
        Me.menuMain.Text = "menuMain"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuNew, Me.menuOpen, Me.menuSaveAs, Me.menuFile_1, Me.menuAlwaysOnTop, Me.menuAutoHide, Me.menuFile_2, Me.menuExit})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        Me.menuFile.Padding = New System.Windows.Forms.Padding(0)
        Me.menuFile.Size = New System.Drawing.Size(27, 29)
        Me.menuFile.Text = "File"
        '
        'menuNew
        '
        Me.menuNew.Name = "menuNew"
        Me.menuNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.menuNew.Size = New System.Drawing.Size(151, 22)
        Me.menuNew.Text = "New"
        '
        'menuOpen
        '
        Me.menuOpen.Name = "menuOpen"
        Me.menuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.menuOpen.Size = New System.Drawing.Size(151, 22)
        Me.menuOpen.Text = "Open"
        '
        'menuSaveAs
        '
        Me.menuSaveAs.Name = "menuSaveAs"
        Me.menuSaveAs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.menuSaveAs.Size = New System.Drawing.Size(151, 22)
        Me.menuSaveAs.Text = "Save As"
        '
        'menuFile_1
        '
        Me.menuFile_1.Name = "menuFile_1"
        Me.menuFile_1.Size = New System.Drawing.Size(148, 6)
        '
        'menuAlwaysOnTop
        '
        Me.menuAlwaysOnTop.Checked = True
        Me.menuAlwaysOnTop.CheckOnClick = True
        Me.menuAlwaysOnTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuAlwaysOnTop.Name = "menuAlwaysOnTop"
        Me.menuAlwaysOnTop.Size = New System.Drawing.Size(151, 22)
        Me.menuAlwaysOnTop.Text = "Always On Top"
        '
        'menuAutoHide
        '
        Me.menuAutoHide.Checked = True
        Me.menuAutoHide.CheckOnClick = True
        Me.menuAutoHide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuAutoHide.Name = "menuAutoHide"
        Me.menuAutoHide.Size = New System.Drawing.Size(151, 22)
        Me.menuAutoHide.Text = "Auto Hide"
        '
        'menuFile_2
        '
        Me.menuFile_2.Name = "menuFile_2"
        Me.menuFile_2.Size = New System.Drawing.Size(148, 6)
        '
        'menuExit
        '
        Me.menuExit.Name = "menuExit"
        Me.menuExit.Size = New System.Drawing.Size(151, 22)
        Me.menuExit.Text = "Exit"
        '
        'menuLayout
        '
        Me.menuLayout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu4patch, Me.menu16patch, Me.menuSlim, Me.menuHuge, Me.menuCustom})
        Me.menuLayout.Name = "menuLayout"
        Me.menuLayout.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        Me.menuLayout.Padding = New System.Windows.Forms.Padding(0)
        Me.menuLayout.Size = New System.Drawing.Size(44, 29)
        Me.menuLayout.Text = "Layout"
        '
        'menu4patch
        '
        Me.menu4patch.CheckOnClick = True
        Me.menu4patch.Name = "menu4patch"
        Me.menu4patch.Size = New System.Drawing.Size(117, 22)
        Me.menu4patch.Text = "4-patch"
        '
        'menu16patch
        '
        Me.menu16patch.Checked = True
        Me.menu16patch.CheckOnClick = True
        Me.menu16patch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menu16patch.Name = "menu16patch"
        Me.menu16patch.Size = New System.Drawing.Size(117, 22)
        Me.menu16patch.Text = "16-patch"
        '
        'menuSlim
        '
        Me.menuSlim.CheckOnClick = True
        Me.menuSlim.Name = "menuSlim"
        Me.menuSlim.Size = New System.Drawing.Size(117, 22)
        Me.menuSlim.Text = "Slim"
        '
        'menuHuge
        '
        Me.menuHuge.CheckOnClick = True
        Me.menuHuge.Name = "menuHuge"
        Me.menuHuge.Size = New System.Drawing.Size(117, 22)
        Me.menuHuge.Text = "Huge"
        '
        'menuCustom
        '
        Me.menuCustom.CheckOnClick = True
        Me.menuCustom.Name = "menuCustom"
        Me.menuCustom.Size = New System.Drawing.Size(117, 22)
        Me.menuCustom.Text = "Custom"
        '
        'menuEdit
        '
        Me.menuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuUndo, Me.menuRedo, Me.menuEdit_1, Me.menuMode, Me.menuSortBy, Me.menuEdit_2, Me.menuShowRGB, Me.menuShowHEX, Me.menuShowHSB, Me.menuShowCMYK, Me.menuEdit_3, Me.menuTheme})
        Me.menuEdit.Name = "menuEdit"
        Me.menuEdit.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        Me.menuEdit.Padding = New System.Windows.Forms.Padding(0)
        Me.menuEdit.Size = New System.Drawing.Size(48, 29)
        Me.menuEdit.Text = "Options"
        '
        'menuUndo
        '
        Me.menuUndo.Name = "menuUndo"
        Me.menuUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.menuUndo.Size = New System.Drawing.Size(143, 22)
        Me.menuUndo.Text = "Undo"
        Me.menuUndo.Visible = False
        '
        'menuRedo
        '
        Me.menuRedo.Name = "menuRedo"
        Me.menuRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.menuRedo.Size = New System.Drawing.Size(143, 22)
        Me.menuRedo.Text = "Redo"
        Me.menuRedo.Visible = False
        '
        'menuEdit_1
        '
        Me.menuEdit_1.Name = "menuEdit_1"
        Me.menuEdit_1.Size = New System.Drawing.Size(140, 6)
        Me.menuEdit_1.Visible = False
        '
        'menuMode
        '
        Me.menuMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMode_Standard, Me.menuMode_Saturated, Me.menuMode_DuoColors, Me.menuColorBlend})
        Me.menuMode.Name = "menuMode"
        Me.menuMode.Size = New System.Drawing.Size(143, 22)
        Me.menuMode.Text = "Mode"
        '
        'menuMode_Standard
        '
        Me.menuMode_Standard.Checked = True
        Me.menuMode_Standard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuMode_Standard.Name = "menuMode_Standard"
        Me.menuMode_Standard.Size = New System.Drawing.Size(155, 22)
        Me.menuMode_Standard.Text = "Standard"
        '
        'menuMode_Saturated
        '
        Me.menuMode_Saturated.CheckOnClick = True
        Me.menuMode_Saturated.Name = "menuMode_Saturated"
        Me.menuMode_Saturated.Size = New System.Drawing.Size(155, 22)
        Me.menuMode_Saturated.Text = "Saturated Colors"
        '
        'menuMode_DuoColors
        '
        Me.menuMode_DuoColors.CheckOnClick = True
        Me.menuMode_DuoColors.Name = "menuMode_DuoColors"
        Me.menuMode_DuoColors.Size = New System.Drawing.Size(155, 22)
        Me.menuMode_DuoColors.Text = "Duo-Colors"
        '
        'menuColorBlend
        '
        Me.menuColorBlend.Name = "menuColorBlend"
        Me.menuColorBlend.Size = New System.Drawing.Size(155, 22)
        Me.menuColorBlend.Text = "Color-Blend"
        Me.menuColorBlend.Visible = False
        '
        'menuSortBy
        '
        Me.menuSortBy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSortByHue, Me.menuSortBySaturation, Me.menuSortByBrightness, Me.menuSortByR, Me.menuSortByG, Me.menuSortByB})
        Me.menuSortBy.Name = "menuSortBy"
        Me.menuSortBy.Size = New System.Drawing.Size(143, 22)
        Me.menuSortBy.Text = "Sort By..."
        Me.menuSortBy.Visible = False
        '
        'menuSortByHue
        '
        Me.menuSortByHue.Name = "menuSortByHue"
        Me.menuSortByHue.Size = New System.Drawing.Size(124, 22)
        Me.menuSortByHue.Text = "Hue"
        '
        'menuSortBySaturation
        '
        Me.menuSortBySaturation.Name = "menuSortBySaturation"
        Me.menuSortBySaturation.Size = New System.Drawing.Size(124, 22)
        Me.menuSortBySaturation.Text = "Saturation"
        '
        'menuSortByBrightness
        '
        Me.menuSortByBrightness.Name = "menuSortByBrightness"
        Me.menuSortByBrightness.Size = New System.Drawing.Size(124, 22)
        Me.menuSortByBrightness.Text = "Brightness"
        '
        'menuSortByR
        '
        Me.menuSortByR.Name = "menuSortByR"
        Me.menuSortByR.Size = New System.Drawing.Size(124, 22)
        Me.menuSortByR.Text = "R"
        Me.menuSortByR.Visible = False
        '
        'menuSortByG
        '
        Me.menuSortByG.Name = "menuSortByG"
        Me.menuSortByG.Size = New System.Drawing.Size(124, 22)
        Me.menuSortByG.Text = "G"
        Me.menuSortByG.Visible = False
        '
        'menuSortByB
        '
        Me.menuSortByB.Name = "menuSortByB"
        Me.menuSortByB.Size = New System.Drawing.Size(124, 22)
        Me.menuSortByB.Text = "B"
        Me.menuSortByB.Visible = False
        '
        'menuEdit_2
        '
        Me.menuEdit_2.Name = "menuEdit_2"
        Me.menuEdit_2.Size = New System.Drawing.Size(140, 6)
        '
        'menuShowRGB
        '
        Me.menuShowRGB.Checked = True
        Me.menuShowRGB.CheckOnClick = True
        Me.menuShowRGB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuShowRGB.Name = "menuShowRGB"
        Me.menuShowRGB.ShortcutKeyDisplayString = "1"
        Me.menuShowRGB.Size = New System.Drawing.Size(143, 22)
        Me.menuShowRGB.Text = "Show RGB"
        '
        'menuShowHEX
        '
        Me.menuShowHEX.CheckOnClick = True
        Me.menuShowHEX.Name = "menuShowHEX"
        Me.menuShowHEX.ShortcutKeyDisplayString = "2"
        Me.menuShowHEX.Size = New System.Drawing.Size(143, 22)
        Me.menuShowHEX.Text = "Show HEX"
        '
        'menuShowHSB
        '
        Me.menuShowHSB.CheckOnClick = True
        Me.menuShowHSB.Name = "menuShowHSB"
        Me.menuShowHSB.ShortcutKeyDisplayString = "3"
        Me.menuShowHSB.Size = New System.Drawing.Size(143, 22)
        Me.menuShowHSB.Text = "Show HSB"
        '
        'menuShowCMYK
        '
        Me.menuShowCMYK.CheckOnClick = True
        Me.menuShowCMYK.Name = "menuShowCMYK"
        Me.menuShowCMYK.ShortcutKeyDisplayString = "4"
        Me.menuShowCMYK.Size = New System.Drawing.Size(143, 22)
        Me.menuShowCMYK.Text = "Show CMYK"
        '
        'menuEdit_3
        '
        Me.menuEdit_3.Name = "menuEdit_3"
        Me.menuEdit_3.Size = New System.Drawing.Size(140, 6)
        '
        'menuTheme
        '
        Me.menuTheme.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuTheme_Standard, Me.menuTheme_Black})
        Me.menuTheme.Name = "menuTheme"
        Me.menuTheme.Size = New System.Drawing.Size(143, 22)
        Me.menuTheme.Text = "Theme"
        '
        'menuTheme_Standard
        '
        Me.menuTheme_Standard.Checked = True
        Me.menuTheme_Standard.CheckOnClick = True
        Me.menuTheme_Standard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuTheme_Standard.Name = "menuTheme_Standard"
        Me.menuTheme_Standard.Size = New System.Drawing.Size(118, 22)
        Me.menuTheme_Standard.Text = "Standard"
        '
        'menuTheme_Black
        '
        Me.menuTheme_Black.CheckOnClick = True
        Me.menuTheme_Black.Name = "menuTheme_Black"
        Me.menuTheme_Black.Size = New System.Drawing.Size(118, 22)
        Me.menuTheme_Black.Text = "Black"
        '
        'menuInfo
        '
        Me.menuInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuGettingStarted, Me.menuLicense, Me.menuCheckForUpdates, Me.menuInfo_1, Me.menuAbout})
        Me.menuInfo.Name = "menuInfo"
        Me.menuInfo.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        Me.menuInfo.Padding = New System.Windows.Forms.Padding(0)
        Me.menuInfo.Size = New System.Drawing.Size(31, 29)
        Me.menuInfo.Text = "Info"
        '
        'menuGettingStarted
        '
        Me.menuGettingStarted.Name = "menuGettingStarted"
        Me.menuGettingStarted.Size = New System.Drawing.Size(163, 22)
        Me.menuGettingStarted.Text = "Getting Started"
        '
        'menuLicense
        '
        Me.menuLicense.Name = "menuLicense"
        Me.menuLicense.Size = New System.Drawing.Size(163, 22)
        Me.menuLicense.Text = "License"
        '
        'menuCheckForUpdates
        '
        Me.menuCheckForUpdates.Name = "menuCheckForUpdates"
        Me.menuCheckForUpdates.Size = New System.Drawing.Size(163, 22)
        Me.menuCheckForUpdates.Text = "Check for Updates"
        '
        'menuInfo_1
        '
        Me.menuInfo_1.Name = "menuInfo_1"
        Me.menuInfo_1.Size = New System.Drawing.Size(160, 6)
        '
        'menuAbout
        '
        Me.menuAbout.Name = "menuAbout"
        Me.menuAbout.Size = New System.Drawing.Size(163, 22)
        Me.menuAbout.Text = "About"
        '
        'pnTopControl
        '
        Me.pnTopControl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnTopControl.Controls.Add(Me.cmdMinimize)
        Me.pnTopControl.Controls.Add(Me.cmdClose)
        Me.pnTopControl.Controls.Add(Me.menuMain)
        Me.pnTopControl.Controls.Add(Me.pnFrame_r_top)
        Me.pnTopControl.Controls.Add(Me.pnFrame_l_top)
        Me.pnTopControl.Controls.Add(Me.pnFrame_t)
        Me.pnTopControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTopControl.Location = New System.Drawing.Point(0, 0)
        Me.pnTopControl.Name = "pnTopControl"
        Me.pnTopControl.Size = New System.Drawing.Size(MINWIDTH, 38)
        Me.pnTopControl.TabIndex = 15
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
        Me.cmdMinimize.Location = New System.Drawing.Point(292, 12)
        Me.cmdMinimize.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdMinimize.Name = "cmdMinimize"
        Me.cmdMinimize.Size = New System.Drawing.Size(14, 14)
        Me.cmdMinimize.TabIndex = 16
        Me.cmdMinimize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdMinimize.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackgroundImage = My.Resources.Resources.close
        Me.cmdClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 2.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(312, 12)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(14, 14)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'pnFrame_r_top
        '
        Me.pnFrame_r_top.BackgroundImage = My.Resources.Resources.frame_r
        Me.pnFrame_r_top.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_r_top.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_r_top.Location = New System.Drawing.Point(331, 9)
        Me.pnFrame_r_top.Name = "pnFrame_r_top"
        Me.pnFrame_r_top.Size = New System.Drawing.Size(9, 29)
        Me.pnFrame_r_top.TabIndex = 15
        '
        'pnFrame_l_top
        '
        Me.pnFrame_l_top.BackgroundImage = My.Resources.Resources.frame_l
        Me.pnFrame_l_top.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_l_top.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_l_top.Location = New System.Drawing.Point(0, 9)
        Me.pnFrame_l_top.Name = "pnFrame_l_top"
        Me.pnFrame_l_top.Size = New System.Drawing.Size(9, 29)
        Me.pnFrame_l_top.TabIndex = 14
        '
        'pnFrame_t
        '
        Me.pnFrame_t.BackgroundImage = CType(resources.GetObject("pnFrame_t.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_t.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t.Controls.Add(Me.pnFrame_t_l)
        Me.pnFrame_t.Controls.Add(Me.pnFrame_t_r)
        Me.pnFrame_t.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFrame_t.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_t.Name = "pnFrame_t"
        Me.pnFrame_t.Size = New System.Drawing.Size(MINWIDTH, 9)
        Me.pnFrame_t.TabIndex = 8
        '
        'pnFrame_t_l
        '
        Me.pnFrame_t_l.BackgroundImage = CType(resources.GetObject("pnFrame_t_l.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_t_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_t_l.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_t_l.Name = "pnFrame_t_l"
        Me.pnFrame_t_l.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_t_l.TabIndex = 9
        '
        'pnFrame_t_r
        '
        Me.pnFrame_t_r.BackgroundImage = CType(resources.GetObject("pnFrame_t_r.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_t_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_t_r.Location = New System.Drawing.Point(331, 0)
        Me.pnFrame_t_r.Name = "pnFrame_t_r"
        Me.pnFrame_t_r.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_t_r.TabIndex = 10
        '
        'pnBottControl
        '
        Me.pnBottControl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnBottControl.Controls.Add(Me.cmdGenerate)
        Me.pnBottControl.Controls.Add(Me.cmdUndo)
        Me.pnBottControl.Controls.Add(Me.cmdRedo)
        Me.pnBottControl.Controls.Add(Me.lbBottLogo)
        Me.pnBottControl.Controls.Add(Me.tbStatus)
        Me.pnBottControl.Controls.Add(Me.lbL)
        Me.pnBottControl.Controls.Add(Me.pnFrame_l)
        Me.pnBottControl.Controls.Add(Me.pnFrame_r)
        Me.pnBottControl.Controls.Add(Me.lbC)
        Me.pnBottControl.Controls.Add(Me.pnFrame_b)
        Me.pnBottControl.Controls.Add(Me.pbCurrentColor)
        Me.pnBottControl.Controls.Add(Me.trackL)
        Me.pnBottControl.Controls.Add(Me.cmdEyeDropper)
        Me.pnBottControl.Controls.Add(Me.trackC)
        Me.pnBottControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottControl.Location = New System.Drawing.Point(0, 282)
        Me.pnBottControl.Name = "pnBottControl"
        Me.pnBottControl.Size = New System.Drawing.Size(MINWIDTH, 138)
        Me.pnBottControl.TabIndex = 14
        '
        'cmdGenerate
        '
        Me.cmdGenerate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGenerate.BackgroundImage = My.Resources.Resources.ngenerate
        Me.cmdGenerate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdGenerate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdGenerate.FlatAppearance.BorderSize = 0
        Me.cmdGenerate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGenerate.Location = New System.Drawing.Point(300, 3)
        Me.cmdGenerate.Name = "cmdGenerate"
        Me.cmdGenerate.Size = New System.Drawing.Size(24, 24)
        Me.cmdGenerate.TabIndex = 14
        Me.cmdGenerate.UseVisualStyleBackColor = True
        '
        'cmdUndo
        '
        Me.cmdUndo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUndo.BackgroundImage = My.Resources.Resources.nback
        Me.cmdUndo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdUndo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdUndo.Enabled = False
        Me.cmdUndo.FlatAppearance.BorderSize = 0
        Me.cmdUndo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUndo.Location = New System.Drawing.Point(248, 3)
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.Size = New System.Drawing.Size(22, 24)
        Me.cmdUndo.TabIndex = 4
        Me.cmdUndo.UseVisualStyleBackColor = True
        '
        'cmdRedo
        '
        Me.cmdRedo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRedo.BackgroundImage = My.Resources.Resources.nfwd
        Me.cmdRedo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRedo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRedo.Enabled = False
        Me.cmdRedo.FlatAppearance.BorderSize = 0
        Me.cmdRedo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRedo.Location = New System.Drawing.Point(269, 3)
        Me.cmdRedo.Name = "cmdRedo"
        Me.cmdRedo.Size = New System.Drawing.Size(22, 24)
        Me.cmdRedo.TabIndex = 5
        Me.cmdRedo.UseVisualStyleBackColor = True
        '
        'lbBottLogo
        '
        Me.lbBottLogo.BackColor = System.Drawing.Color.Transparent
        Me.lbBottLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbBottLogo.Image = My.Resources.Resources.bquabeza
        Me.lbBottLogo.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lbBottLogo.Location = New System.Drawing.Point(9, 94)
        Me.lbBottLogo.Name = "lbBottLogo"
        Me.lbBottLogo.Size = New System.Drawing.Size(322, 35)
        Me.lbBottLogo.TabIndex = 17
        '
        'tbStatus
        '
        Me.tbStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbStatus.Location = New System.Drawing.Point(9, 3)
        Me.tbStatus.Name = "tbStatus"
        Me.tbStatus.ReadOnly = True
        Me.tbStatus.Size = New System.Drawing.Size(10, 13)
        Me.tbStatus.TabIndex = 4
        '
        'lbL
        '
        Me.lbL.BackColor = System.Drawing.Color.Transparent
        Me.lbL.Image = My.Resources.Resources.bL
        Me.lbL.Location = New System.Drawing.Point(59, 68)
        Me.lbL.Name = "lbL"
        Me.lbL.Size = New System.Drawing.Size(20, 21)
        Me.lbL.TabIndex = 16
        '
        'pnFrame_l
        '
        Me.pnFrame_l.BackgroundImage = CType(resources.GetObject("pnFrame_l.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_l.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_l.Name = "pnFrame_l"
        Me.pnFrame_l.Size = New System.Drawing.Size(9, 129)
        Me.pnFrame_l.TabIndex = 9
        '
        'pnFrame_r
        '
        Me.pnFrame_r.BackgroundImage = CType(resources.GetObject("pnFrame_r.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_r.Location = New System.Drawing.Point(331, 0)
        Me.pnFrame_r.Name = "pnFrame_r"
        Me.pnFrame_r.Size = New System.Drawing.Size(9, 129)
        Me.pnFrame_r.TabIndex = 10
        '
        'lbC
        '
        Me.lbC.BackColor = System.Drawing.Color.Transparent
        Me.lbC.Image = My.Resources.Resources.bC
        Me.lbC.Location = New System.Drawing.Point(59, 33)
        Me.lbC.Name = "lbC"
        Me.lbC.Size = New System.Drawing.Size(20, 21)
        Me.lbC.TabIndex = 15
        '
        'pnFrame_b
        '
        Me.pnFrame_b.BackgroundImage = CType(resources.GetObject("pnFrame_b.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_b.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b.Controls.Add(Me.pnFrame_b_l)
        Me.pnFrame_b.Controls.Add(Me.pnFrame_b_r)
        Me.pnFrame_b.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnFrame_b.Location = New System.Drawing.Point(0, 129)
        Me.pnFrame_b.Name = "pnFrame_b"
        Me.pnFrame_b.Size = New System.Drawing.Size(MINWIDTH, 9)
        Me.pnFrame_b.TabIndex = 7
        '
        'pnFrame_b_l
        '
        Me.pnFrame_b_l.BackgroundImage = CType(resources.GetObject("pnFrame_b_l.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_b_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_b_l.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_b_l.Name = "pnFrame_b_l"
        Me.pnFrame_b_l.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_b_l.TabIndex = 7
        '
        'pnFrame_b_r
        '
        Me.pnFrame_b_r.BackgroundImage = CType(resources.GetObject("pnFrame_b_r.BackgroundImage"), System.Drawing.Image)
        Me.pnFrame_b_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_b_r.Location = New System.Drawing.Point(331, 0)
        Me.pnFrame_b_r.Name = "pnFrame_b_r"
        Me.pnFrame_b_r.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_b_r.TabIndex = 6
        '
        'pbCurrentColor
        '
        Me.pbCurrentColor.BackColor = System.Drawing.Color.Moccasin
        Me.pbCurrentColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbCurrentColor.Image = My.Resources.Resources.color
        Me.pbCurrentColor.Location = New System.Drawing.Point(16, 63)
        Me.pbCurrentColor.Name = "pbCurrentColor"
        Me.pbCurrentColor.Size = New System.Drawing.Size(28, 28)
        Me.pbCurrentColor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCurrentColor.TabIndex = 13
        Me.pbCurrentColor.TabStop = False
        '
        'trackL
        '
        Me.trackL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trackL.Cursor = System.Windows.Forms.Cursors.Default
        Me.trackL.Location = New System.Drawing.Point(85, 68)
        Me.trackL.Maximum = 100
        Me.trackL.Name = "trackL"
        Me.trackL.Size = New System.Drawing.Size(239, 45)
        Me.trackL.TabIndex = 3
        Me.trackL.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackL.Value = 30
        Me.trackL.Visible = False
        '
        'cmdEyeDropper
        '
        Me.cmdEyeDropper.BackgroundImage = My.Resources.Resources.beyedropper
        Me.cmdEyeDropper.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdEyeDropper.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdEyeDropper.FlatAppearance.BorderSize = 0
        Me.cmdEyeDropper.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEyeDropper.Location = New System.Drawing.Point(15, 29)
        Me.cmdEyeDropper.Name = "cmdEyeDropper"
        Me.cmdEyeDropper.Size = New System.Drawing.Size(30, 30)
        Me.cmdEyeDropper.TabIndex = 12
        Me.cmdEyeDropper.UseVisualStyleBackColor = True
        '
        'trackC
        '
        Me.trackC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trackC.Cursor = System.Windows.Forms.Cursors.Default
        Me.trackC.Location = New System.Drawing.Point(85, 33)
        Me.trackC.Maximum = 100
        Me.trackC.Name = "trackC"
        Me.trackC.Size = New System.Drawing.Size(239, 45)
        Me.trackC.TabIndex = 2
        Me.trackC.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackC.Value = 30
        Me.trackC.Visible = False
        '
        'frmPalette
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(MINWIDTH, 420)
        Me.Controls.Add(Me.pnWhite)
        Me.Controls.Add(Me.pnTopControl)
        Me.Controls.Add(Me.pnBottControl)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuMain
        Me.Name = "frmPalette"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QuabeZa Pro (Beta)"
        Me.TopMost = True
        Me.pnWhite.ResumeLayout(False)
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.pnTopControl.ResumeLayout(False)
        Me.pnTopControl.PerformLayout()
        Me.pnFrame_t.ResumeLayout(False)
        Me.pnBottControl.ResumeLayout(False)
        Me.pnBottControl.PerformLayout()
        Me.pnFrame_b.ResumeLayout(False)
        CType(Me.pbCurrentColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
