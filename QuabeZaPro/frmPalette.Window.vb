' Runs the main palette window: it builds the palette control and two custom sliders, applies a
' skin, starts from command-line arguments, an INI file or a saved palette, and saves settings and
' the current color on close. The constructors create the palette, the sliders and the license
' dialog. Load then places the sliders, picks the start palette, applies the skin and sets the
' slider positions from the palette's values. Slider and track-bar handlers map positions back
' through a logarithmic curve, and _ignoreEvent keeps these programmatic updates from being
' written back. SetSkin fills the image fields that the hover handlers swap between, and the
' window is moved by dragging, using the shared _x/_y offsets.
Imports System.IO
Imports LorvaFen
Imports System.Resources

Partial Public Class frmPalette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts at 9, the same value later passed to ClipRoundCorners for the window outline.
    ''' </summary>
    Public pMargin As Integer = 9
    ''' <summary>
    ''' The colors below hold the Standard values until SetSkin replaces them; SetSkin then pushes
    ''' bgColor and fColor onto the form, menu and status box.
    ''' </summary>
    Public bgColor As Color = Color.FromArgb(238, 238, 238)
    Public lineColor As Color = Color.FromArgb(204, 204, 204)
    Public fColor As Color = Color.FromArgb(102, 102, 102)
    ''' <summary>
    ''' Holds the open swatch windows; the key handler casts every entry to frmColorSampler, so only
    ''' that type may be added.
    ''' </summary>
    Public SwatchesList As New ArrayList()
    ''' <summary>
    ''' Only compared with zero when closing, to decide whether to ask about the open swatches.
    ''' </summary>
    Public SwatchCount As Integer = 0
    ''' <summary>
    ''' Set while code changes slider, track or color values itself, so handlers that check it
    ''' return at once instead of writing back.
    ''' </summary>
    Private _ignoreEvent As Boolean = False
    Private _Infocus As Boolean = True
    ''' <summary>
    ''' Copied from the license dialog in the constructor.
    ''' </summary>
    Private _SwatchEnabled As Boolean = False
    ''' <summary>
    ''' Read by the constructor before SetSkin runs, so the sliders are first built with the
    ''' Standard skin and updated by SetSkin during Load.
    ''' </summary>
    Private _activeSkin As Skin = Skin.Standard

    ''' <summary>
    ''' Restores the skin's normal image; _imgGenerate is filled by SetSkin, so the hover images
    ''' follow the active skin.
    ''' </summary>
    Private Sub cmdGenerate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerate.MouseLeave
        cmdGenerate.BackgroundImage = _imgGenerate
    End Sub

    ''' <summary>
    ''' Hover images swap between the Down and normal fields that SetSkin assigned for the current
    ''' skin.
    ''' </summary>
    Private Sub cmdEyeDropper_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEyeDropper.MouseEnter
        cmdEyeDropper.BackgroundImage = _imgEyeDropperDown
    End Sub

    Private Sub cmdEyeDropper_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEyeDropper.MouseLeave
        cmdEyeDropper.BackgroundImage = _imgEyeDropper
    End Sub

    Private Sub cmdMinimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMinimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub cmdMinimize_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinimize.MouseEnter
        cmdMinimize.BackgroundImage = _imgMinimizeDown
    End Sub

    Private Sub cmdMinimize_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinimize.MouseLeave
        cmdMinimize.BackgroundImage = _imgMinimize
    End Sub

    Private Sub cmdClose_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.MouseEnter
        cmdClose.BackgroundImage = _imgCloseDown
    End Sub

    Private Sub cmdClose_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.MouseLeave
        cmdClose.BackgroundImage = _imgClose
    End Sub

    ''' <summary>
    ''' required training method: otherwise exception thrown
    ''' </summary>
    Public Sub New()
        ' Delegates to the main constructor with the splash/license dialog shown.
        Me.New(True)
    End Sub

    ''' <summary>
    ''' Each branch sets the menu check marks, the hover image fields, the frame panel images, the
    ''' button images and the colors for one skin, then shared code below applies the colors. Any
    ''' value other than Black falls to the Standard branch. The undo/redo images are chosen from
    ''' each button's current Enabled state, so calling this while a button is disabled keeps its
    ''' disabled look.
    ''' </summary>
    Public Sub SetSkin(ByVal cSkin As Skin)
        If cSkin = Skin.Black Then
            menuTheme_Black.Checked = True
            menuTheme_Standard.Checked = False

            _activeSkin = frmPalette.Skin.Black

            _imgBack = My.Resources.nbback
            _imgBackDown = My.Resources.nbback_down
            _imgBackDisabled = My.Resources.nbback_disabled
            _imgFwd = My.Resources.nbfwd
            _imgFwdDown = My.Resources.nbfwd_down
            _imgFwdDisabled = My.Resources.nbfwd_disabled
            _imgEyeDropper = My.Resources.nbeyedropper
            _imgEyeDropperDown = My.Resources.nbeyedropper_down
            _imgGenerate = My.Resources.nbgenerate
            _imgGenerateDown = My.Resources.nbgenerate_down
            _imgQuabeZa = My.Resources.bquabeza
            _imgMinimize = My.Resources.bmin
            _imgMinimizeDown = My.Resources.bmin_down
            _imgClose = My.Resources.bclose
            _imgCloseDown = My.Resources.bclose_down

            ' The frame panels get their images straight from resources; in this branch the
            ' _imgFrame_* fields keep whatever they held before.
            pnFrame_t.BackgroundImage = My.Resources.bframe_t
            pnFrame_t_l.BackgroundImage = My.Resources.bframe_t_l
            pnFrame_t_r.BackgroundImage = My.Resources.bframe_t_r
            pnFrame_l_top.BackgroundImage = My.Resources.bgradient_l
            pnFrame_r_top.BackgroundImage = My.Resources.bgradient_r
            pnFrame_l.BackgroundImage = My.Resources.bgradient_l
            pnFrame_r.BackgroundImage = My.Resources.bgradient_r
            pnFrame_b.BackgroundImage = My.Resources.bframe_b
            pnFrame_b_l.BackgroundImage = My.Resources.bframe_b_l
            pnFrame_b_r.BackgroundImage = My.Resources.bframe_b_r
            cmdEyeDropper.BackgroundImage = My.Resources.nbeyedropper
            If cmdUndo.Enabled = True Then
                cmdUndo.BackgroundImage = My.Resources.nbback
            Else
                cmdUndo.BackgroundImage = My.Resources.nbback_disabled
            End If
            If cmdRedo.Enabled = True Then
                cmdRedo.BackgroundImage = My.Resources.nbfwd
            Else
                cmdRedo.BackgroundImage = My.Resources.nbfwd_disabled
            End If
            cmdGenerate.BackgroundImage = My.Resources.nbgenerate
            bgColor = Color.FromArgb(51, 51, 51)
            lineColor = Color.FromArgb(204, 204, 204)
            fColor = Color.FromArgb(153, 153, 153)
            pnBottControl.BackgroundImage = My.Resources.bgradient
            menuMain.BackgroundImage = My.Resources.bgradient
            lbBottLogo.Image = My.Resources.bquabeza

            cmdClose.BackgroundImage = My.Resources.bclose
            cmdMinimize.BackgroundImage = My.Resources.bmin

            lbC.Image = My.Resources.bC
            lbL.Image = My.Resources.bL
            ' The custom sliders are told the skin so their own drawing matches.
            sldC.cSkin = frmPalette.Skin.Black
            sldL.cSkin = frmPalette.Skin.Black

            lbBottLogo.Image = My.Resources.blogo

        Else
            menuTheme_Black.Checked = False
            menuTheme_Standard.Checked = True

            _activeSkin = frmPalette.Skin.Standard

            _imgBack = My.Resources.nback
            _imgBackDown = My.Resources.nback_down
            _imgBackDisabled = My.Resources.nback_disabled
            _imgFwd = My.Resources.nfwd
            _imgFwdDown = My.Resources.nfwd_down
            _imgFwdDisabled = My.Resources.nfwd_disabled
            _imgEyeDropper = My.Resources.eyedropper
            _imgEyeDropperDown = My.Resources.eyedropper_down
            _imgGenerate = My.Resources.ngenerate
            _imgGenerateDown = My.Resources.ngenerate_down
            _imgQuabeZa = My.Resources.quabeza
            _imgMinimize = My.Resources.min
            _imgMinimizeDown = My.Resources.min_down
            _imgClose = My.Resources.close
            _imgCloseDown = My.Resources.close_down

            ' Only the Standard branch also stores the frame images in the _imgFrame_* fields.
            _imgFrame_t = My.Resources.frame_t
            _imgFrame_t_l = My.Resources.frame_t_l
            _imgFrame_t_r = My.Resources.frame_t_r
            _imgFrame_l = My.Resources.frame_l
            _imgFrame_r = My.Resources.frame_r
            _imgFrame_b = My.Resources.frame_b
            _imgFrame_b_l = My.Resources.frame_b_l
            _imgFrame_b_r = My.Resources.frame_b_r

            pnFrame_t.BackgroundImage = My.Resources.frame_t
            pnFrame_t_l.BackgroundImage = My.Resources.frame_t_l
            pnFrame_t_r.BackgroundImage = My.Resources.frame_t_r
            pnFrame_l_top.BackgroundImage = My.Resources.frame_l
            pnFrame_r_top.BackgroundImage = My.Resources.frame_r
            pnFrame_l.BackgroundImage = My.Resources.frame_l
            pnFrame_r.BackgroundImage = My.Resources.frame_r
            pnFrame_b.BackgroundImage = My.Resources.frame_b
            pnFrame_b_l.BackgroundImage = My.Resources.frame_b_l
            pnFrame_b_r.BackgroundImage = My.Resources.frame_b_r
            cmdEyeDropper.BackgroundImage = My.Resources.eyedropper
            If cmdUndo.Enabled = True Then
                cmdUndo.BackgroundImage = My.Resources.nback
            Else
                cmdUndo.BackgroundImage = My.Resources.nback_disabled
            End If
            If cmdRedo.Enabled = True Then
                cmdRedo.BackgroundImage = My.Resources.nfwd
            Else
                cmdRedo.BackgroundImage = My.Resources.nfwd_disabled
            End If
            cmdGenerate.BackgroundImage = My.Resources.ngenerate
            bgColor = Color.FromArgb(238, 238, 238)
            lineColor = Color.FromArgb(204, 204, 204)
            fColor = Color.FromArgb(153, 153, 153)
            ' Standard removes the gradient backgrounds, so these panels show their back color
            ' instead.
            pnBottControl.BackgroundImage = Nothing
            menuMain.BackgroundImage = Nothing
            lbBottLogo.Image = My.Resources.quabeza

            cmdClose.BackgroundImage = My.Resources.close
            cmdMinimize.BackgroundImage = My.Resources.min

            lbC.Image = My.Resources.C
            lbL.Image = My.Resources.L
            sldC.cSkin = frmPalette.Skin.Standard
            sldL.cSkin = frmPalette.Skin.Standard
            lbBottLogo.Image = My.Resources.logo

        End If
        ' Shared by both skins: the colors chosen above are applied here, and pnWhite stays white
        ' in either skin.
        Me.BackColor = bgColor
        menuMain.BackColor = bgColor
        menuMain.ForeColor = fColor
        pnWhite.BackColor = Color.White
        tbStatus.BackColor = bgColor
        tbStatus.ForeColor = fColor
        ' Repaints so that the new images and colors show at once.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Builds the form, both sliders and the license dialog, and adds a fresh palette control to
    ''' pnWhite. The license dialog is always created, even when it isn't shown, because its
    ''' SwatchEnabled value is read right after. The color picker is given the palette's color
    ''' table, so it must be created after _palette.
    ''' </summary>
    Sub New(ByVal ShowSplashScreen As Boolean)
        'Tạo 1 form splashscreen
        InitializeComponent()
        ' The sliders are created here with the default skin and colors; Load later places them
        ' over the track bars and SetSkin updates their skin.
        sldC = New ctlSlider(_activeSkin, bgColor, 30)
        sldL = New ctlSlider(_activeSkin, bgColor, 30)
        Me.Text = "QuabeZa 3.0"
        fLicense = New frmLicense(True)
        ' ShowDialog is modal, so the rest of construction waits until the dialog is closed.
        If ShowSplashScreen = True Then fLicense.ShowDialog()
        _gc = New LorvaFen.LorvaFen()
        _SwatchEnabled = fLicense.SwatchEnabled 'check kích hoạt Swatch

        _palette = New PaletteControl_new()
        With _palette
            .Location = New Point(0, 20)
            ' The new palette starts from whatever color the current-color box already shows.
            .StartColor = pbCurrentColor.BackColor
            .Show()
        End With
        pnWhite.Controls.Add(_palette)
        fColorPicker = New frmColorPicker(_palette.gcFileIO.htColors)
    End Sub

    'this new method let's you open an existing QuabeZa
    Public Sub New(ByVal StartPalette As PaletteControl_new)
        Me.New(False)
        ' The default palette built by the chained constructor is disposed and replaced. Assigning
        ' the WithEvents field moves the Handles _palette handlers to the new control.
        _palette.Dispose()
        _palette = StartPalette
        pnWhite.Controls.Add(_palette)
        ' Calls the layout handler with zero arguments to fit the window to the new palette's
        ' size.
        _palette_PaletteControl_LayoutChangeEvent(0, 0)
    End Sub

    ''' <summary>
    ''' Writes a console trace and then shows the license dialog modally.
    ''' </summary>
    Private Sub ShowLic()
        Console.WriteLine("Showing threaded license screen")
        fLicense.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets up the sliders, chooses the start palette and applies the skin. The order matters: the
    ''' palette must be final before the slider positions are set from its values and before the
    ''' layout handler sizes the window, and the size must be final before it is saved in
    ''' _OriHeight/_OriWidth and the corners are clipped.
    ''' </summary>
    Private Sub frmPalette_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        StartPosition = FormStartPosition.CenterScreen
        menuTheme.Visible = False
        menuCustom.Visible = False
        menuMode_DuoColors.Visible = False
        menuEdit_3.Visible = False
        ' The custom sliders take the place, width and anchoring of the track bars, so the
        ' designer layout of trackC/trackL decides where they appear.
        sldC.Location = trackC.Location
        sldL.Location = trackL.Location
        sldC.Width = trackC.Width
        sldL.Width = trackL.Width
        pnBottControl.Controls.Add(sldC)
        pnBottControl.Controls.Add(sldL)
        AddHandler sldC.SliderValue_Changed, AddressOf SliderCValue_Changed
        AddHandler sldL.SliderValue_Changed, AddressOf SliderLValue_Changed
        sldC.Anchor = trackC.Anchor
        sldL.Anchor = trackL.Anchor
        ' Four arguments are read as a start color, using indexes 1 to 3 and skipping index 0;
        ' each must convert with CInt and lie in 0-255 for Color.FromArgb. For example, "x 255 128
        ' 0" gives orange.
        If My.Application.CommandLineArgs.Count = 4 Then
            Dim red As Integer = CInt(My.Application.CommandLineArgs(1))
            Dim green As Integer = CInt(My.Application.CommandLineArgs(2))
            Dim blue As Integer = CInt(My.Application.CommandLineArgs(3))
            _palette.StartColor = Color.FromArgb(red, green, blue)
            pbCurrentColor.BackColor = _palette.StartColor
        ElseIf My.Application.CommandLineArgs.Count = 2 Then
            Dim fileName As String = My.Application.CommandLineArgs(1)
            Try
                _palette.Dispose()
                _palette = _palette.gcFileIO.Load(fileName)
                pnWhite.Controls.Add(_palette)
                ' _ignoreEvent is raised only while the color box is set from the loaded palette.
                _ignoreEvent = True
                pbCurrentColor.BackColor = _palette.StartColor
                _ignoreEvent = False
                tbStatus.Text = "Palette loaded."
            Catch ex As Exception
                MsgBox("Unable to load " & fileName & ".", MsgBoxStyle.Critical)
                End
            End Try
        Else
            modReadWriteINI.ReadINIData(Me, _palette)
            _lastCustomWidth = _palette.cWidth
            _lastCustomHeight = _palette.cHeight
            _lastCustomGap = _palette.cGap
            _lastCustomRows = _palette.Rows
            _lastCustomCols = _palette.Cols
        End If
        TopMost = menuAlwaysOnTop.Checked
        ' The theme menu checks may have been set by the INI reader; if neither is checked, the
        ' Standard skin is used.
        If menuTheme_Standard.Checked Then
            SetSkin(frmPalette.Skin.Standard)
        ElseIf menuTheme_Black.Checked Then
            SetSkin(frmPalette.Skin.Black)
        Else
            SetSkin(frmPalette.Skin.Standard)
        End If
        ' The positions are the inverse of the mapping in the slider and track handlers: position
        ' = max - max^((100 - value) / 100). With a maximum of 100 and a value of 50, that is 100
        ' - 100^0.5 = 90. _ignoreEvent stops the change handlers from writing a rounded value back
        ' into the palette.
        _ignoreEvent = True
        sldC.SliderValue = CInt(sldC.SliderMaximum - Math.Pow(sldC.SliderMaximum, (100 - _palette.dC) / 100))
        trackC.Value = CInt(trackC.Maximum - Math.Pow(trackC.Maximum, (100 - _palette.dC) / 100))
        sldL.SliderValue = CInt(sldL.SliderMaximum - Math.Pow(sldL.SliderMaximum, (100 - _palette.dL) / 100))
        trackL.Value = CInt(trackL.Maximum - Math.Pow(trackL.Maximum, (100 - _palette.dL) / 100))
        _ignoreEvent = False
        _palette_PaletteControl_LayoutChangeEvent(0, 0)
        ' Saved after the layout handler has sized the window, so it holds the size for the
        ' current palette.
        _OriHeight = Me.Height
        _OriWidth = Me.Width
        modGUI.ClipRoundCorners(Me, 0, 0, Me.Width, Me.Height, 9)
        AddToolTips(cmdEyeDropper, "Eye-Dropper", "Pick colors from anywhere on your screen.")
        AddToolTips(pbCurrentColor, "Color Picker", "Pick a start colors.")
        AddToolTips(sldC, "Color Diversity", "Increase/Decrease the color diversity of suggested colors.")
        AddToolTips(lbC, "Color Diversity", "Increase/Decrease the color diversity of suggested colors.")
        AddToolTips(sldL, "Lightness Diversity", "Increase/Decrease the lightness diversity of suggested colors.")
        AddToolTips(lbL, "Lightness Diversity", "Increase/Decrease the lightness diversity of suggested colors.")
        AddToolTips(cmdUndo, "Undo", "Undo changes.")
        AddToolTips(cmdRedo, "Redo", "Redo changes")
        AddToolTips(cmdGenerate, "Suggest More", "Suggest more colors based on the current start color.")
    End Sub

    ''' <summary>
    ''' Turns the slider position into the palette value with a logarithmic curve: value = 100 - 100
    ''' * log10(max - pos) / log10(max). With a maximum of 100 and a position of 90,
    ''' log10(10)/log10(100) = 0.5, so the value is 50. Position 0 gives 0. At the far end max - pos
    ''' is 0 and has no logarithm, so that case is set to 100 directly.
    ''' </summary>
    Private Sub SliderCValue_Changed(ByVal value As Integer)
        If _ignoreEvent Then Exit Sub
        Dim maxValue As Integer
        Dim sliderValue As Integer = sldC.SliderValue
        Console.WriteLine("C: " & CStr(sliderValue))
        maxValue = sldC.SliderMaximum
        If maxValue - sliderValue = 0 Then
            _palette.dC = 100
        Else
            _palette.dC = CInt(100 - 100 * (Math.Log10(maxValue - sliderValue) / Math.Log10(maxValue)))
        End If
    End Sub

    ''' <summary>
    ''' The same mapping as the C slider, written to the palette's L value.
    ''' </summary>
    Private Sub SliderLValue_Changed(ByVal value As Integer)
        If _ignoreEvent Then Exit Sub
        Dim maxValue As Integer
        Dim sliderValue As Integer = sldL.SliderValue
        Console.WriteLine("L: " & CStr(sliderValue))
        maxValue = sldL.SliderMaximum
        If maxValue - sliderValue = 0 Then
            _palette.dL = 100
        Else
            _palette.dL = CInt(100 - 100 * (Math.Log10(maxValue - sliderValue) / Math.Log10(maxValue)))
        End If
    End Sub

    ''' <summary>
    ''' The form tells the palette whether it is active, following focus changes.
    ''' </summary>
    Private Sub frmPalette_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        PaletteState(True)
    End Sub

    Private Sub frmPalette_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        PaletteState(False)
    End Sub

    Private Sub frmPalette_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Console.WriteLine("dragenter form")
    End Sub

    ''' <summary>
    ''' Before closing, it decides what happens to the swatch windows, writes the settings, and
    ''' writes the current color as "#" plus hex to color.txt in the startup folder, replacing that
    ''' file each time.
    ''' </summary>
    Private Sub frmPalette_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim hex As String
        Dim currentColor As Color
        Dim swatch As Form
        Dim writer As StreamWriter
        ' If the user answers anything but Yes, each swatch's Owner is cleared. Windows Forms
        ' closes owned forms with their owner, so this keeps them open after the palette closes.
        If SwatchCount > 0 AndAlso MsgBox("Close all Swatches?", MsgBoxStyle.YesNo, "Closing QuabeZa...") <> MsgBoxResult.Yes Then
            For Each swatch In SwatchesList
                swatch.Owner = Nothing
            Next
        End If
        modReadWriteINI.WriteINIData(Me, _palette)
        ' The first selected cell wins; with nothing selected, the color box's color is saved
        ' instead.
        If _palette.SelectedColors.Count = 0 Then
            currentColor = pbCurrentColor.BackColor
        Else
            currentColor = CType(_palette.SelectedColors(0), Color)
        End If
        hex = _gc.RGBtoHEX(currentColor.R, currentColor.G, currentColor.B)
        Console.WriteLine("Writing CurrentColor to " & Application.StartupPath & "\color.txt #" & hex)
        writer = New StreamWriter(Application.StartupPath & "\color.txt")
        Using writer
            writer.Write("#" & hex)
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Records where the button went down, in the sender's own client coordinates, for the drag in
    ''' the MouseMove handler below.
    ''' </summary>
    Private Sub frmPalette_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, pnFrame_b.MouseDown, pnFrame_t.MouseDown, pnFrame_l.MouseDown, pnFrame_r.MouseDown, pnWhite.MouseDown, pnWhite_r.MouseDown, pnWhite_l.MouseDown, menuMain.MouseDown, pnBottControl.MouseDown, pnTopControl.MouseDown, pnFrame_r_top.MouseDown, pnFrame_l_top.MouseDown, lbBottLogo.MouseDown
        _x = e.X
        _y = e.Y
    End Sub

    ''' <summary>
    ''' Moves the window by the mouse's distance from the recorded point. The control moves with the
    ''' form, so the point stays under the cursor; for example, pressing at (10,5) and moving to
    ''' (14,5) shifts the window 4 pixels right.
    ''' </summary>
    Private Sub frmPalette_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, pnFrame_b.MouseMove, pnFrame_t.MouseMove, pnFrame_l.MouseMove, pnFrame_r.MouseMove, pnWhite.MouseMove, pnWhite_r.MouseMove, pnWhite_l.MouseMove, menuMain.MouseMove, pnBottControl.MouseMove, pnTopControl.MouseMove, pnFrame_r_top.MouseMove, pnFrame_l_top.MouseMove, lbBottLogo.MouseMove
        If e.Button = MouseButtons.Left Then
            Me.Location = New Point(Me.Left + (e.X - _x), Me.Top + (e.Y - _y))
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Uses the same logarithmic mapping as the C slider handler, with the position and maximum
    ''' taken from the track bar.
    ''' </summary>
    Private Sub trackC_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackC.Scroll
        If _ignoreEvent Then Exit Sub
        Dim maxValue As Integer
        Dim trackValue As Integer = trackC.Value
        maxValue = trackC.Maximum
        If maxValue - trackValue = 0 Then
            _palette.dC = 100
        Else
            _palette.dC = CInt(100 - 100 * (Math.Log10(maxValue - trackValue) / Math.Log10(maxValue)))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same mapping as trackC, written to the palette's L value.
    ''' </summary>
    Private Sub trackL_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackL.Scroll
        If _ignoreEvent Then Exit Sub
        Dim maxValue As Integer
        Dim trackValue As Integer = trackL.Value
        maxValue = trackL.Maximum
        If maxValue - trackValue = 0 Then
            _palette.dL = 100
        Else
            _palette.dL = CInt(100 - 100 * (Math.Log10(maxValue - trackValue) / Math.Log10(maxValue)))
        End If
    End Sub

    Private Sub _palette_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _palette.DragEnter
        Console.WriteLine("Drag entered")
    End Sub

    ''' <summary>
    ''' Alt alone turns on move mode, shown by the SizeAll cursor that the palette's MouseMove
    ''' checks. Modifiers must match exactly, so Alt+Ctrl starts neither move mode nor the
    ''' shortcuts. Ctrl+Z/Y run undo/redo only while their buttons are enabled. Keys 1-4 (top row or
    ''' keypad) select RGB, HEX, HSB or CMYK display, redisplay the last selected color and push the
    ''' format to every swatch window.
    ''' </summary>
    Private Sub _palette_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _palette.KeyDown
        If e.Modifiers = Keys.Alt Then
            _palette.Cursor = Cursors.SizeAll
        ElseIf e.Modifiers = Keys.Control Then
            If e.KeyCode = Keys.Z Then
                If cmdUndo.Enabled Then
                    cmdUndo_Click(Nothing, Nothing)
                End If
            ElseIf e.KeyCode = Keys.Y Then
                If cmdRedo.Enabled Then
                    cmdRedo_Click(Nothing, Nothing)
                End If
            ElseIf e.KeyCode = Keys.N Then
                menuNew_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.O Then
                menuOpen_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.S Then
                menuSaveAs_Click(Nothing, Nothing)
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            tbStatus.Text = ""
        ElseIf e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1 Then
            menuShowHEX.Checked = False
            menuShowHSB.Checked = False
            menuShowRGB.Checked = True
            menuShowCMYK.Checked = False
            ' The select handler is called again with the stored color so the status shows the
            ' value in the newly chosen format.
            _palette_PaletteControl_SelectNewCellEvent(Nothing, _NewColorSelected)
            For Each sampler As frmColorSampler In SwatchesList
                sampler.ShowValue = frmPalette.ColorValueType.RGB
            Next
        ElseIf e.KeyCode = Keys.D2 Or e.KeyCode = Keys.NumPad2 Then
            menuShowHEX.Checked = True
            menuShowHSB.Checked = False
            menuShowRGB.Checked = False
            menuShowCMYK.Checked = False
            _palette_PaletteControl_SelectNewCellEvent(Nothing, _NewColorSelected)
            For Each sampler As frmColorSampler In SwatchesList
                sampler.ShowValue = frmPalette.ColorValueType.HEX
            Next
        ElseIf e.KeyCode = Keys.D3 Or e.KeyCode = Keys.NumPad3 Then
            menuShowHEX.Checked = False
            menuShowHSB.Checked = True
            menuShowRGB.Checked = False
            menuShowCMYK.Checked = False
            _palette_PaletteControl_SelectNewCellEvent(Nothing, _NewColorSelected)
            For Each sampler As frmColorSampler In SwatchesList
                sampler.ShowValue = frmPalette.ColorValueType.HSB
            Next
        ElseIf e.KeyCode = Keys.D4 Or e.KeyCode = Keys.NumPad4 Then
            menuShowHEX.Checked = False
            menuShowHSB.Checked = False
            menuShowRGB.Checked = False
            menuShowCMYK.Checked = True
            _palette_PaletteControl_SelectNewCellEvent(Nothing, _NewColorSelected)
            For Each sampler As frmColorSampler In SwatchesList
                sampler.ShowValue = frmPalette.ColorValueType.CMYK
            Next
        End If
    End Sub

    ''' <summary>
    ''' Releasing any key ends move mode, so dragging the palette stops unless Alt is pressed again.
    ''' </summary>
    Private Sub _palette_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _palette.KeyUp
        _palette.Cursor = Cursors.Default
    End Sub

    Private Sub _palette_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _palette.MouseDown
        _x = e.X
        _y = e.Y
    End Sub

    ''' <summary>
    ''' The palette is moved only in move mode, so ordinary left drags still reach the palette for
    ''' its own use.
    ''' </summary>
    Private Sub _palette_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _palette.MouseMove
        If e.Button = MouseButtons.Left AndAlso _palette.Cursor = Cursors.SizeAll Then
            Me.Location = New Point(Me.Left + (e.X - _x), Me.Top + (e.Y - _y))
        End If
    End Sub

    ''' <summary>
    ''' An empty string means the clipboard held no usable color; otherwise the palette is repainted
    ''' to show the pasted color.
    ''' </summary>
    Private Sub _palette_PaletteControl_CopyColorHEXFromClipboard(ByVal hex As String) Handles _palette.PaletteControl_CopyColorHEXFromClipboard
        Try
            If hex = "" Then
                tbStatus.Text = "No color in clipboard."
                Exit Sub
            End If
            tbStatus.Text = "Copied HEX to Palette."
            _palette.Refresh()
        Catch ex As Exception
            tbStatus.Text = "Unable to Copy HEX To Palette."
        End Try
    End Sub

    ''' <summary>
    ''' An empty string is reported as a selection of more or fewer than one color. It also returns
    ''' before Clipboard.SetText, which rejects empty text. Clipboard errors, for example when
    ''' another program holds the clipboard, are shown in the status box instead of being thrown.
    ''' </summary>
    Private Sub _palette_PaletteControl_CopyColorHEXToClipboard(ByVal hex As String) Handles _palette.PaletteControl_CopyColorHEXToClipboard
        Try
            If hex = "" Then
                tbStatus.Text = "Please select only one Color."
                Exit Sub
            End If
            Clipboard.SetText(hex)
            tbStatus.Text = "Copied HEX to Clipboard."
        Catch ex As Exception
            tbStatus.Text = "Unable to write to Clipboard."
        End Try
    End Sub

End Class
