' Declares the designer-side part of the palette window: the child controls and menu items it
' hosts, its disposal logic, and a block of private state plus Friend image slots. Controls are
' held in WithEvents fields, so any handler written with a Handles clause elsewhere in the partial
' class is wired to whichever instance the field currently holds. The border is built from
' separate panels named by edge and corner, and a matching set of frame images sits in the
' Declarations region. The Imports line brings the members of the nested Skin into scope, so they
' can be used here without qualifying them.
Imports QuabeZa_Pro.frmPalette.Skin

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPalette
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing check keeps managed objects untouched when Dispose runs from finalization,
        ' and the Nothing check covers a form whose designer created no container components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whatever the flag is, so the form's own window and child controls are
        ' still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields moves every
    ''' Handles-bound handler to the new instance and detaches it from the old one.
    ''' </summary>
    Friend WithEvents trackC As System.Windows.Forms.TrackBar
    Friend WithEvents trackL As System.Windows.Forms.TrackBar
    Friend WithEvents cmdRedo As System.Windows.Forms.Button
    Friend WithEvents cmdUndo As System.Windows.Forms.Button
    Friend WithEvents tbStatus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The frame panels are named by position: t, b, l and r for top, bottom, left and right, with
    ''' combined suffixes for corners. The _top variants added further down give the left and right
    ''' edges a second upper piece.
    ''' </summary>
    Friend WithEvents pnFrame_b_r As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t_r As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents pnFrame_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_r As System.Windows.Forms.Panel
    Friend WithEvents pnWhite As System.Windows.Forms.Panel
    Friend WithEvents pnWhite_r As System.Windows.Forms.Panel
    Friend WithEvents pnWhite_l As System.Windows.Forms.Panel
    Friend WithEvents cmdEyeDropper As System.Windows.Forms.Button
    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOpen As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Fields with a numeric suffix after the menu name are ToolStripSeparator dividers inside that
    ''' menu, not clickable items.
    ''' </summary>
    Friend WithEvents menuFile_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnBottControl As System.Windows.Forms.Panel
    Friend WithEvents pbCurrentColor As System.Windows.Forms.PictureBox
    Friend WithEvents cmdGenerate As System.Windows.Forms.Button
    Friend WithEvents lbC As System.Windows.Forms.Label
    Friend WithEvents lbL As System.Windows.Forms.Label
    Friend WithEvents menu4patch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menu16patch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSlim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuHuge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuShowHEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuShowHSB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuShowCMYK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuGettingStarted As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuCheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuInfo_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnTopControl As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_r_top As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_l_top As System.Windows.Forms.Panel
    Friend WithEvents menuShowRGB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAlwaysOnTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFile_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdMinimize As System.Windows.Forms.Button
    Friend WithEvents lbBottLogo As System.Windows.Forms.Label
    Friend WithEvents menuSortBy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSortByHue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSortBySaturation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSortByBrightness As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSortByR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSortByG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSortByB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMode_Saturated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMode_DuoColors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMode_Standard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuColorBlend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents menuTheme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit_3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuTheme_Standard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuTheme_Black As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAutoHide As System.Windows.Forms.ToolStripMenuItem

#Region " Declarations "

	''' <summary>
	''' Both widths are compile-time Integer constants in pixels. Any layout code that compares
	''' against them gets the literal value substituted at each use.
	''' </summary>
	Private Const MINWIDTH As Integer = 340			'The width of the smallget set of palette
	Private Const MINSWATCHWIDTH As Integer = 130	'The width of the smallget set of palette display

	Private _gc As LorvaFen.LorvaFen

	''' <summary>
	''' Like every Integer field here, these sizes and positions start at 0 until some code assigns
	''' them, so a reader must not treat 0 as a measured size.
	''' </summary>
	Private _OriHeight As Integer
	Private _OriWidth As Integer
	Private _newX As Integer
	Private _newY As Integer
	Private _newWidth As Integer
	Private _newHeight As Integer

	''' <summary>
	''' _NewColorSelected is a Color structure, never Nothing. Until it is assigned, it holds the
	''' structure's default value.
	''' </summary>
	Private _NewColorSelected As Color
	Private _x As Integer
	Private _y As Integer
	''' <summary>
	''' Both dialog references start as Nothing. Code using them must create the form first, or
	''' create it again after it has been disposed.
	''' </summary>
	Private fColorPicker As frmColorPicker
	Private fLicense As frmLicense
	Private nonPaletteHeight As Integer
	Private nonPaletteWidth As Integer
	''' <summary>
	''' A Graphics object holds an unmanaged drawing context. Whoever creates the one stored here is
	''' responsible for disposing it.
	''' </summary>
	Private gWhite As Graphics

	''' <summary>
	''' These five values start at 0 and are kept as separate fields, so the most recent custom
	''' layout can be read back as one set of width, height, gap, rows and columns.
	''' </summary>
	Private _lastCustomWidth As Integer
	Private _lastCustomHeight As Integer
	Private _lastCustomGap As Integer
	Private _lastCustomRows As Integer
	Private _lastCustomCols As Integer

	''' <summary>
	''' Friend visibility lets other types in the same assembly assign these images directly. Most
	''' buttons have a normal and a Down image, and the back and forward buttons also have a
	''' Disabled image.
	''' </summary>
	Friend _imgBack As Image
	Friend _imgBackDown As Image
	Friend _imgBackDisabled As Image
	Friend _imgFwd As Image
	Friend _imgFwdDown As Image
	Friend _imgFwdDisabled As Image
	Friend _imgGenerate As Image
	Friend _imgGenerateDown As Image
	Friend _imgEyeDropper As Image
	Friend _imgEyeDropperDown As Image
	Friend _imgMinimize As Image
	Friend _imgMinimizeDown As Image
	Friend _imgClose As Image
	Friend _imgCloseDown As Image
	Friend _imgQuabeZa As Image
	''' <summary>
	''' The frame images follow the same t, l, r and b suffix scheme as the frame panels, so each
	''' edge or corner panel has an image of the same suffix. No image here matches the two _top
	''' side panels.
	''' </summary>
	Friend _imgFrame_t As Image
	Friend _imgFrame_t_l As Image
	Friend _imgFrame_t_r As Image
	Friend _imgFrame_l As Image
	Friend _imgFrame_r As Image
	Friend _imgFrame_b As Image
	Friend _imgFrame_b_l As Image
	Friend _imgFrame_b_r As Image

#End Region

End Class
