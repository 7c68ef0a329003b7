' Drives the palette window's user interface: it reacts to events raised by the hosted palette
' control, turns menu and button clicks into calls on that control, and keeps the window's size,
' clipping and status text in step with it. The `_palette` field is the hub. Undo/redo, layout,
' mode and load/save handlers change it, and its events report back so that buttons, status text
' and window geometry can update. `_ignoreEvent` is shared state, set around programmatic control
' updates so that handlers testing it exit early. `_OriWidth`/`_OriHeight` and
' `_newX`/`_newY`/`_newWidth`/`_newHeight` are written by the layout and focus code and read when
' painting and restoring the window.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports LorvaFen
Imports VBOLock

Partial Public Class frmPalette
    Inherits System.Windows.Forms.Form

#Region " Custom Event Handlers "

    ''' <summary>
    ''' Only a static palette spawns copies on double-click; the copy is created with StaticPalette
    ''' False, so double-clicking inside a copy returns at the first check. Each copy is a
    ''' borderless frmPalette placed at the mouse, and StartPosition Manual is what lets that
    ''' Location take effect when the form is shown.
    ''' </summary>
    Private Sub _palette_PaletteControl_DoubleClickEvent(ByVal StartColor As System.Drawing.Color) Handles _palette.PaletteControl_DoubleClickEvent
        If Not (_palette.StaticPalette = True) Then Exit Sub
        Dim NewPalette As New PaletteControl_new
        With NewPalette
            'Duplicate
            .Location = New Point(0, 0)
            .StartColor = StartColor
            .StaticPalette = False
            .Show()
        End With
        With New frmPalette(NewPalette)
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Location = MousePosition
            .StartPosition = FormStartPosition.Manual
            .ShowInTaskbar = False
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Drag and Drop outside of this window - Send as color swatch
    ''' </summary>
    Private Sub _palette_PaletteControl_DropOutsideEvent(ByVal sender As Object, ByVal e As PaletteControl_new_EventArgs) Handles _palette.PaletteControl_DropOutsideEvent
        ' Turns each dropped colour into its own sampler window; the value format follows the
        ' checked menu item, tested in the order HEX, HSB, CMYK with RGB as the fallback. Windows
        ' cascade 10 pixels per colour, so the third colour (i = 2) opens at the mouse position
        ' plus 20 in both directions.
        If Not _SwatchEnabled Then Exit Sub
        Dim sampler As frmColorSampler
        Dim cvType As ColorValueType
        For i As Integer = 0 To e.allColors.Count - 1
            If menuShowHEX.Checked Then
                cvType = ColorValueType.HEX
            ElseIf menuShowHSB.Checked Then
                cvType = ColorValueType.HSB
            ElseIf menuShowCMYK.Checked Then
                cvType = ColorValueType.CMYK
            Else
                cvType = ColorValueType.RGB
            End If
            sampler = New frmColorSampler(_activeSkin, e.allColors(i), bgColor, fColor, cvType)
            sampler.Top = MousePosition.Y + (i * 10)
            sampler.Left = MousePosition.X + (i * 10)
            ' The FormClosed hook is what keeps SwatchCount and SwatchesList in step with the open
            ' samplers; ShowValue_Click iterates that list to update every open sampler.
            AddHandler sampler.FormClosed, AddressOf SwatchClosed
            SwatchCount += 1
            SwatchesList.Add(sampler)
            ' Owning the sampler makes it stay above this window and close or minimise with it.
            sampler.Owner = Me
            sampler.Show()
        Next
    End Sub

    ''' <summary>
    ''' Counterpart to the drop handler: undoes its increment and list entry when a sampler closes.
    ''' </summary>
    Private Sub SwatchClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        SwatchCount -= 1
        SwatchesList.Remove(sender)

    End Sub

    ''' <summary>
    ''' Undo Action
    ''' </summary>
    Private Sub cmdUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUndo.Click
        ' `_ignoreEvent` stays True while the sliders are moved to the restored values, so
        ' handlers that test the flag (pbCurrentColor_BackColorChanged does) exit early instead of
        ' regenerating.
        _ignoreEvent = True
        tbStatus.Text = ""
        ' Undo performs the step; a return of zero or less means nothing is left to undo, so the
        ' button is disabled.
        If _palette.Undo <= 0 Then cmdUndo.Enabled = False
        Console.WriteLine("Undo To C: " & _palette.dC)
        Console.WriteLine("Undo To L: " & _palette.dL)
        ' Maps the palette's dC percentage onto a slider position as Max − Max^((100 − d)/100).
        ' With Max = 100 and d = 50 this gives 100 − 10 = 90; d = 0 gives 0 and d = 100 gives 99.
        ' The same formula is applied to both slider pairs.
        sldC.SliderValue = sldC.SliderMaximum - sldC.SliderMaximum ^ ((100 - _palette.dC) / 100)
        trackC.Value = trackC.Maximum - trackC.Maximum ^ ((100 - _palette.dC) / 100)
        sldL.SliderValue = sldL.SliderMaximum - sldL.SliderMaximum ^ ((100 - _palette.dL) / 100)
        trackL.Value = trackL.Maximum - trackL.Maximum ^ ((100 - _palette.dL) / 100)
        _ignoreEvent = False
    End Sub

    ''' <summary>
    ''' Redo Action
    ''' </summary>
    Private Sub cmdRedo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRedo.Click
        ' Mirror of cmdUndo_Click: the Redo return disables the button at zero or less, and the
        ' same slider mapping restores C and L under `_ignoreEvent`.
        _ignoreEvent = True
        tbStatus.Text = ""
        If _palette.Redo <= 0 Then cmdRedo.Enabled = False
        Console.WriteLine("Redo To C: " & CInt(sldC.SliderMaximum - sldC.SliderMaximum ^ ((100 - _palette.dC) / 100)))
        Console.WriteLine("Redo To L: " & CInt(sldL.SliderMaximum - sldL.SliderMaximum ^ ((100 - _palette.dL) / 100)))
        sldC.SliderValue = sldC.SliderMaximum - sldC.SliderMaximum ^ ((100 - _palette.dC) / 100)
        trackC.Value = trackC.Maximum - trackC.Maximum ^ ((100 - _palette.dC) / 100)
        sldL.SliderValue = sldL.SliderMaximum - sldL.SliderMaximum ^ ((100 - _palette.dL) / 100)
        trackL.Value = trackL.Maximum - trackL.Maximum ^ ((100 - _palette.dL) / 100)
        _ignoreEvent = False
    End Sub

    Private Sub _palette_PaletteControl_RedoEnabledEvent(ByVal sender As Object, ByVal e As Integer) Handles _palette.PaletteControl_RedoEnabledEvent
        ' The palette reports its remaining redo depth; any positive value enables the button,
        ' which also swaps its background image through cmdUndoRedo_EnabledChanged.
        If e <= 0 Then cmdRedo.Enabled = False Else cmdRedo.Enabled = True
    End Sub

    Private Sub _palette_PaletteControl_UndoEnabledEvent(ByVal sender As Object, ByVal e As Integer) Handles _palette.PaletteControl_UndoEnabledEvent
        If e <= 0 Then cmdUndo.Enabled = False Else cmdUndo.Enabled = True
    End Sub

    ''' <summary>
    ''' A fresh generation adds an undo step and discards any redo history, so the buttons are set
    ''' directly rather than from a count.
    ''' </summary>
    Private Sub _palette_PaletteControl_GeneratedEvent(ByVal sender As Object, ByVal e As PaletteControl_new_EventArgs) Handles _palette.PaletteControl_GeneratedEvent
        cmdUndo.Enabled = True
        cmdRedo.Enabled = False
    End Sub

    Private Sub _palette_PaletteControl_LayoutChangeEvent(ByVal fromStyle As PaletteControl_new.pStyle, ByVal toStyle As PaletteControl_new.pStyle) Handles _palette.PaletteControl_LayoutChangeEvent
        ' Recomputes the window size as the chrome around the palette plus the palette plus a
        ' margin on top and bottom. For example, 140 pixels of panels, a 200-pixel palette and a
        ' margin of 5 give a height of 350. Width is clamped to a minimum, and a static palette
        ' uses MINSWATCHWIDTH while a copy uses MINWIDTH. The parameters are not read, which is
        ' why menuOpen_Click can call this with (0, 0).
        nonPaletteHeight = pnTopControl.Height + pnBottControl.Height
        nonPaletteWidth = pnWhite_l.Width + pnWhite_r.Width
        If _palette.StaticPalette Then
            Me.Height = nonPaletteHeight + _palette.Height + pMargin * 2
            If nonPaletteWidth + _palette.Width > MINSWATCHWIDTH Then
                Me.Width = nonPaletteWidth + _palette.Width
            Else
                Me.Width = MINSWATCHWIDTH
            End If
        Else
            Me.Height = nonPaletteHeight + _palette.Height + pMargin * 2
            If nonPaletteWidth + _palette.Width > MINWIDTH Then
                Me.Width = nonPaletteWidth + _palette.Width
            Else
                Me.Width = MINWIDTH
            End If
        End If
        ' The full size is saved so that PaletteState can restore the clip region after auto-hide.
        _OriWidth = Me.Width
        _OriHeight = Me.Height
        ' Centres the palette horizontally in pnWhite, then repaints the panel directly, because
        ' resizing alone may not trigger its Paint event.
        _palette.Left = pnWhite.Width / 2 - _palette.Width / 2
        _palette.Top = pMargin
        ClipRoundCorners(Me, 0, 0, Me.Width, Me.Height, 9)
        pnWhite_Paint(Nothing, Nothing)
    End Sub

    Private Sub _palette_PaletteControl_NewStartColorEvent(ByVal sender As Object, ByVal NewStartColor As System.Drawing.Color) Handles _palette.PaletteControl_NewStartColorEvent
        ' The flag stops pbCurrentColor_BackColorChanged from feeding the colour straight back
        ' into StartColor.
        _ignoreEvent = True
        pbCurrentColor.BackColor = NewStartColor
        _ignoreEvent = False
    End Sub

    ''' <summary>
    ''' New Cell Selected
    ''' </summary>
    Private Sub _palette_PaletteControl_SelectNewCellEvent(ByVal sender As Object, ByVal NewColorSelected As System.Drawing.Color) Handles _palette.PaletteControl_SelectNewCellEvent
        ' A default Color compares equal to Nothing. Before any cell has been selected,
        ' `_NewColorSelected` is still the default, so the re-render from ShowValue_Click stops
        ' here.
        If NewColorSelected = Nothing Then Exit Sub
        ' The colour is remembered so the status line can be rebuilt when the display format
        ' changes.
        _NewColorSelected = NewColorSelected

        Dim sMessage As String = ""
        Dim red As Byte = NewColorSelected.R
        Dim blue As Byte = NewColorSelected.B
        Dim green As Byte = NewColorSelected.G

        If menuShowRGB.Checked Then
            sMessage &= "RGB (" & red & ", " & green & ", " & blue & ")  "
        End If
        If menuShowHEX.Checked Then
            sMessage &= "HEX (" & _gc.RGBtoHEX(red, green, blue).ToUpper & ")  "
        End If
        If menuShowHSB.Checked Then
            Dim sat As Double
            Dim hue As Double
            Dim bright As Double
            _gc.RGBtoHSB(NewColorSelected, hue, sat, bright)
            ' Hue is rounded as-is, while saturation and brightness are fractions scaled to
            ' percentages, so 0.456 shows as 46.
            hue = CInt(hue)
            sat = CInt(sat * 100)
            bright = CInt(bright * 100)
            sMessage &= "HSB (" & hue & ", " & sat & ", " & bright & ")  "
        End If
        If menuShowCMYK.Checked Then
            Dim key As Integer
            Dim cyan As Integer
            Dim magenta As Integer
            Dim yellow As Integer
            ' The status lists the components in the order RGBtoCMYK fills them: key first, then
            ' cyan, magenta and yellow.
            _gc.RGBtoCMYK(red, green, blue, key, cyan, magenta, yellow)
            sMessage &= "CMYK (" & key & ", " & cyan & ", " & magenta & ", " & yellow & ")"
        End If
        tbStatus.Text = sMessage
    End Sub

#End Region

    ''' <summary>
    ''' Eyedropper
    ''' </summary>
    Private Sub cmdEyeDropper_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEyeDropper.Click
        tbStatus.Text = "Pick a color from screen"
        ' The refresh paints the prompt before PickColor takes over the mouse. The colour is
        ' applied only when PickColor returns True, and Activate brings focus back afterwards.
        Me.Refresh()
        Dim red, green, blue As Byte
        If ColorPicker.PickColor(red, green, blue) Then
            pbCurrentColor.BackColor = Color.FromArgb(red, green, blue)
        End If
        tbStatus.Text = ""
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Generate Palette based on selected color
    ''' </summary>
    Private Sub pbCurrentColor_BackColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pbCurrentColor.BackColorChanged
        ' Every change to the swatch's background feeds the palette as its new start colour unless
        ' `_ignoreEvent` is set; this is the common path for the colour dialog, the eyedropper and
        ' the mode switch.
        If _palette Is Nothing Or _ignoreEvent Then Exit Sub
        _palette.StartColor = pbCurrentColor.BackColor
    End Sub

    Private Sub pbCurrentColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbCurrentColor.Click
        ' Only the dialog's return value is assigned; since BackColorChanged fires only on an
        ' actual change, returning the same colour does not regenerate.
        pbCurrentColor.BackColor = fColorPicker.ShowDialog(_activeSkin, bgColor, fColor, pbCurrentColor.BackColor)
    End Sub

    Private Sub cmdGenerate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGenerate.Click
        If _palette Is Nothing Then Exit Sub
        ' Assigning StartColor to itself relies on the property setter to rebuild the palette from
        ' the same colour; menuMode_Click uses the same idiom.
        _palette.StartColor = _palette.StartColor
    End Sub

#Region " Border Management "
    Private Sub ResizeAspectRatio(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnFrame_b_r.MouseMove, pnFrame_b_l.MouseMove, pnFrame_t_l.MouseMove, pnFrame_t_r.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If CType(sender, Panel).Cursor = Cursors.SizeNESW Then

            ElseIf CType(sender, Panel).Cursor = Cursors.SizeNWSE Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' When palette gains or lost focus. (Auto-hide Mode)
    ''' </summary>
    Private Sub PaletteState(ByVal inFocus As Boolean)
        ' `_Infocus` is recorded even when auto-hide is off, because pnWhite_Paint chooses between
        ' the full background and the border-only drawing from it.
        _Infocus = inFocus
        If Not menuAutoHide.Checked Then Exit Sub
        If inFocus Then
            ' On regaining focus, the clip region goes back to the full size saved when focus was
            ' lost or at the last layout change.
            ClipRoundCorners(Me, 0, 0, _OriWidth, _OriHeight, 9)
            pnWhite_l.Visible = True
            pnWhite_r.Visible = True
            pnWhite.Refresh()
        Else
            ' While minimised the form's size is not its real size, so neither it nor the clip is
            ' saved.
            If (Me.WindowState = FormWindowState.Minimized) Then Exit Sub
            _OriHeight = Me.Height
            _OriWidth = Me.Width
            pnWhite_l.Visible = False
            pnWhite_r.Visible = False
            ' The collapsed region hugs the palette plus its margin, centred in pnWhite. With
            ' pnWhite 300 wide, a 200-wide palette and a margin of 5, this gives X = 150 − 100 − 5
            ' = 45 and a width of 210. Y is the top panel's height because the clip is in form
            ' coordinates, whereas the border is drawn on pnWhite at y 0.
            _newX = CInt(pnWhite.Width / 2) - CInt(_palette.Width / 2) - pMargin
            _newY = pnTopControl.Height
            _newWidth = _palette.Width + 2 * pMargin
            _newHeight = _palette.Height + 2 * pMargin
            ClipRoundCorners(Me, _newX, _newY, _newWidth, _newHeight, 0)
            PaintPaletteBorder(pnWhite, _newX, 0, _newWidth, _newHeight)
        End If
    End Sub

    Private Sub menuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuExit.Click
        Me.Close()
    End Sub

#End Region

#Region " Layout Menu "

    ''' <summary>
    ''' Menu based Layout Changes
    ''' </summary>
    Private Sub ResetLayoutMenu_Event(ByVal sender As Object, ByVal e As EventArgs) Handles menu16patch.Click, _
    menu4patch.Click, menuCustom.Click, menuHuge.Click, menuSlim.Click
        ' A Nothing sender changes no style but still refreshes the window.
        If sender Is Nothing Then
        Else
            Select Case CType(sender, ToolStripMenuItem).Name
                Case "menu4patch"
                    _palette.SetPaletteStyle(PaletteControl_new.pStyle.patch4, 1, 1, 1, 1, 0)
                Case "menu16patch"
                    _palette.SetPaletteStyle(PaletteControl_new.pStyle.patch16, 1, 1, 1, 1, 0)
                Case "menuCustom"
                    Dim cWin As New frmCustomLayout
                    ' The first time the custom dialog is opened, it is seeded from the palette's
                    ' current dimensions; after one accepted custom layout it is seeded from the
                    ' stored `_lastCustom` values. The variables are read back after OK, so the
                    ' dialog returns the edited values through them.
                    If _lastCustomRows <= 0 Then
                        Dim cWidth As Integer = _palette.cWidth
                        Dim cHeight As Integer = _palette.cHeight
                        Dim cGap As Integer = _palette.cGap
                        Dim cRows As Integer = _palette.Rows
                        Dim cCols As Integer = _palette.Cols
                        If cWin.ShowDialog(_activeSkin, bgColor, fColor, cRows, cCols, cWidth, cHeight, cGap) = Windows.Forms.DialogResult.OK Then
                            _palette.SetPaletteStyle(PaletteControl_new.pStyle.MxN, cRows, cCols, cWidth, cHeight, cGap)
                            _lastCustomRows = cRows
                            _lastCustomCols = cCols
                            _lastCustomWidth = cWidth
                            _lastCustomHeight = cHeight
                            _lastCustomGap = cGap
                        End If
                    Else
                        ' The stored fields are passed to the dialog directly and used as edited;
                        ' cancelling leaves the palette unchanged.
                        If cWin.ShowDialog(_activeSkin, bgColor, fColor, _lastCustomRows, _lastCustomCols, _lastCustomWidth, _lastCustomHeight, _lastCustomGap) = Windows.Forms.DialogResult.OK Then
                            _palette.SetPaletteStyle(PaletteControl_new.pStyle.MxN, _lastCustomRows, _lastCustomCols, _lastCustomWidth, _lastCustomHeight, _lastCustomGap)
                        End If
                    End If
                Case "menuHuge"
                    ' The arguments follow the same order as the custom call (rows, columns, cell
                    ' width, cell height, gap). menuLayout_DropDownOpening recognises these exact
                    ' numbers to re-check Huge or Slim.
                    _palette.SetPaletteStyle(PaletteControl_new.pStyle.MxN, 17, 30, 30, 30, 1)
                Case "menuSlim"
                    _palette.SetPaletteStyle(PaletteControl_new.pStyle.MxN, 17, 5, 17, 17, 1)

            End Select
        End If
        Me.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' Paint Palette Style Panel
    ''' </summary>
    Private Sub pnWhite_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnWhite.Paint
        ' The drawing goes through CreateGraphics rather than the event's Graphics because this
        ' handler is also called directly with Nothing arguments from the layout code.
        If _Infocus Then
            gWhite = pnWhite.CreateGraphics
            gWhite.Clear(Color.White)
            Using p As New Pen(lineColor, 1)
                gWhite.DrawRectangle(p, 0, 0, pnWhite.Width, pnWhite.Height - 1)
            End Using
            gWhite.Dispose()
        Else
            ' Out of focus under auto-hide, only the border around the collapsed region is drawn,
            ' using the geometry PaletteState stored.
            PaintPaletteBorder(pnWhite, _newX, 0, _newWidth, _newHeight)
        End If
    End Sub

    Private Sub ShowValue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuShowRGB.Click, menuShowHSB.Click, menuShowHEX.Click, menuShowCMYK.Click
        ' The four format items act as a radio group: all are cleared, then the clicked one is
        ' checked.
        menuShowHEX.Checked = False
        menuShowHSB.Checked = False
        menuShowRGB.Checked = False
        menuShowCMYK.Checked = False
        CType(sender, ToolStripMenuItem).Checked = True
        ' Rebuilds the status text in the new format for the last selected colour, then pushes the
        ' same format to every open sampler.
        _palette_PaletteControl_SelectNewCellEvent(Nothing, _NewColorSelected)
        Dim sampler As frmColorSampler
        For Each sampler In SwatchesList
            If menuShowRGB.Checked Then sampler.ShowValue = ColorValueType.RGB
            If menuShowHEX.Checked Then sampler.ShowValue = ColorValueType.HEX
            If menuShowHSB.Checked Then sampler.ShowValue = ColorValueType.HSB
            If menuShowCMYK.Checked Then sampler.ShowValue = ColorValueType.CMYK
        Next
    End Sub

#Region " Menu File "

    Private Sub menuNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuNew.Click
        ' Opens an independent palette window centred on screen and listed in the taskbar, unlike
        ' the borderless copies created by double-click.
        With New frmPalette(False)
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .StartPosition = FormStartPosition.CenterScreen
            .ShowInTaskbar = True
            .Show()
        End With
    End Sub

    Private Sub menuEdit_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles menuEdit.DropDownOpening
        ' The menu items take their enabled state from the toolbar buttons, which the palette's
        ' events keep current.
        menuRedo.Enabled = cmdRedo.Enabled
        menuUndo.Enabled = cmdUndo.Enabled
    End Sub

    Private Sub menuUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuUndo.Click
        ' The menu routes through the button handlers so that the slider resync and the disabling
        ' logic are shared.
        cmdUndo_Click(Nothing, Nothing)
    End Sub
    Private Sub menuRedo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuRedo.Click
        cmdRedo_Click(Nothing, Nothing)
    End Sub

#Region " Load/Save "

    Private Sub menuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuOpen.Click
        With New System.Windows.Forms.OpenFileDialog
            .Title = "Open Palette ..."
            .InitialDirectory = Application.StartupPath
            .Filter = "QuabeZa Palette (*.pal)|*.pal"
            .AddExtension = True
            ' Load returns Nothing when the file cannot be read as a palette, and the current
            ' palette is kept in that case.
            If .ShowDialog = Windows.Forms.DialogResult.OK And Not .FileName = "" Then
                Console.WriteLine("Opening from " & .FileName)
                Dim newPalette As PaletteControl_new = _palette.gcFileIO.Load(.FileName)
                If newPalette Is Nothing Then MsgBox("Invalid File Format. Unable to load palette from file.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly) : Exit Sub
                ' Because the handlers bind through Handles `_palette`, assigning the new control
                ' to the field moves the event wiring to it; the old control is disposed and the
                ' new one is added to pnWhite.
                _palette.Dispose()
                _palette = newPalette
                pnWhite.Controls.Add(_palette)
                sldC.SliderValue = sldC.SliderMaximum - sldC.SliderMaximum ^ ((100 - _palette.dC) / 100)
                trackC.Value = trackC.Maximum - trackC.Maximum ^ ((100 - _palette.dC) / 100)
                sldL.SliderValue = sldL.SliderMaximum - sldL.SliderMaximum ^ ((100 - _palette.dL) / 100)
                trackL.Value = trackL.Maximum - trackL.Maximum ^ ((100 - _palette.dL) / 100)

                ' The swatch is updated under `_ignoreEvent` so the loaded colours are not
                ' regenerated from the start colour.
                _ignoreEvent = True
                pbCurrentColor.BackColor = _palette.StartColor
                _ignoreEvent = False

                ' A loaded palette is treated as a non-static one; the layout handler then resizes
                ' the window around it.
                _palette.StaticPalette = False
                _palette_PaletteControl_LayoutChangeEvent(0, 0)

                tbStatus.Text = "Palette Loaded."
            End If
        End With
        ' This repaint runs whether the dialog was accepted or cancelled.
        _palette.Repaint(True, True)
    End Sub

    Private Sub menuSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSaveAs.Click
        Try
            With New System.Windows.Forms.SaveFileDialog
                .Title = "Save Palette As ..."
                .OverwritePrompt = True
                .InitialDirectory = Application.StartupPath
                .Filter = "QuabeZa Palette (*.pal)|*.pal|ACO Swatch (*.aco)|*.aco|" & _
                            "Swatch Exchange (*.ase)|*.ase|GIMP Palette (*.gpl)|*.gpl|" & _
                            "Bitmap Image (*.bmp)|*.bmp|PNG Image (*.png)|*.png|" & _
                            "JPEG Image (*.jpeg)|*.jpeg|GIF Image (*.gif)|*.gif"
                .AddExtension = True
                .FileName = "MyPalette"
                If .ShowDialog = Windows.Forms.DialogResult.OK And Not .FileName = "" Then
                    ' FilterIndex is 1-based and follows the order of the Filter string, so index
                    ' 1 is the .pal entry and index 8 is GIF.
                    Select Case .FilterIndex
                        Case 1
                            ' Save as *.pal
                            If _palette.DuoColorMode Then
                                ' `Not` binds looser than `=`, so the save runs unless the user
                                ' answers No.
                                If Not MsgBox("You are in Duo-color mode. Only the colors generated will be saved." & vbCr & _
                                        "To save the duo-color, save palette as image instead." & vbCr & vbCr & _
                                        "Continue anyway?", MsgBoxStyle.YesNo, "Save Palette does not support Duo-color mode") = MsgBoxResult.No Then _
                                        Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.QUABEZA_3_PAL))
                            Else
                                Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.QUABEZA_3_PAL))
                            End If

                        Case 2
                            ' OrElse skips the prompt entirely when duo-colour mode is off;
                            ' otherwise the save proceeds unless the answer is No. Cases 3 and 4
                            ' follow the same pattern for their formats.
                            If Not _palette.DuoColorMode OrElse Not MsgBox("You are in Duo-color mode. Only the colors generated will be saved." & vbCr & _
                                        "To save the duo-color, save palette as image instead." & vbCr & vbCr & _
                                        "Continue anyway?", MsgBoxStyle.YesNo, "Save Palette does not support Duo-color mode") = MsgBoxResult.No Then _
                                        Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.ADOBE_ACO))
                        Case 3
                            If Not _palette.DuoColorMode OrElse Not MsgBox("You are in Duo-color mode. Only the colors generated will be saved." & vbCr & _
                                        "To save the duo-color, save palette as image instead." & vbCr & vbCr & _
                                        "Continue anyway?", MsgBoxStyle.YesNo, "Save Palette does not support Duo-color mode") = MsgBoxResult.No Then _
                                        Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.ADOBE_ASE))
                        Case 4

                            If Not _palette.DuoColorMode OrElse Not MsgBox("You are in Duo-color mode. Only the colors generated will be saved." & vbCr & _
                                        "To save the duo-color, save palette as image instead." & vbCr & vbCr & _
                                        "Continue anyway?", MsgBoxStyle.YesNo, "Save Palette does not support Duo-color mode") = MsgBoxResult.No Then _
                                        Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.GIMP_GPL))

                        ' Image formats are saved without the duo-colour prompt.
                        Case 5
                            ' Save as *.bmp
                            Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.IMAGE_BMP))

                        Case 6
                            ' Save as *.png
                            Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.IMAGE_PNG))

                        Case 7
                            ' Save as *.jpeg
                            Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.IMAGE_JPG))

                        Case 8
                            ' Save as *.gif
                            Console.WriteLine("Save To " & _palette.gcFileIO.SaveAs(_palette, .FileName, PaletteControl_new.FileIOFormat.IMAGE_GIF))
                        Case Else
                            Console.WriteLine("Unknown file extension selected")
                            ' Leaves before the status text is set, so no success message appears.
                            Exit Sub
                    End Select
                    tbStatus.Text = "Palette Saved."
                End If
            End With
        Catch ex As Exception
            ' Any failure clears the status and is rethrown with the original exception's text
            ' appended.
            tbStatus.Text = ""
            Throw New Exception("[FileIO Error] Unable to save palette." & vbCr & ex.ToString)

        End Try
    End Sub

#End Region

#Region " Undo/Redo Buttons "
    ''' <summary>
    ''' Draw Undo/Redo Buttons Background
    ''' </summary> 
    Private Sub cmdUndoRedo_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUndo.EnabledChanged, cmdRedo.EnabledChanged
        ' Either button's change refreshes both background images, so one handler serves both
        ' buttons.
        If cmdUndo.Enabled Then
            cmdUndo.BackgroundImage = _imgBack
        Else
            cmdUndo.BackgroundImage = _imgBackDisabled
        End If
        If cmdRedo.Enabled Then
            cmdRedo.BackgroundImage = _imgFwd
        Else
            cmdRedo.BackgroundImage = _imgFwdDisabled
        End If
    End Sub

    Private Sub tbStatus_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbStatus.TextChanged
        If tbStatus.Text = "" Then
            ' An empty status collapses to zero width; otherwise it spans the bottom panel less 18
            ' pixels.
            tbStatus.Width = 0
        Else
            tbStatus.Width = pnBottControl.Width - 18
        End If
    End Sub

#End Region


#End Region

#Region " Menu Tools "
    Private Sub pbCurrentColor_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pbCurrentColor.MouseEnter
        ' Swaps to the pressed-style image while the mouse is over the swatch.
        pbCurrentColor.Image = My.Resources.color_down
    End Sub

    Private Sub pbCurrentColor_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pbCurrentColor.MouseLeave
        pbCurrentColor.Image = My.Resources.color
    End Sub

    Private Sub menuAlwaysOnTop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuAlwaysOnTop.Click
        ' Reads Checked after the click, so the window's topmost state follows the item's new
        ' state.
        Me.TopMost = menuAlwaysOnTop.Checked
    End Sub

    Private Sub menuSortByHue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSortByHue.Click
        ' The sort is delegated to the palette with the chosen key; the three sort handlers differ
        ' only in that key.
        _palette.SortBy(PaletteControl_new.SortByValues.Hue)
    End Sub
    Private Sub menuSortBySaturation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSortBySaturation.Click
        _palette.SortBy(PaletteControl_new.SortByValues.Saturation)
    End Sub
    Private Sub menuSortByBrightness_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSortByBrightness.Click
        _palette.SortBy(PaletteControl_new.SortByValues.Brightness)
    End Sub

    ''' <summary>
    ''' Prints each byte of a chosen file to the console as a decimal number. ReadByte returns −1 at
    ''' the end of the stream, and that value, or any read error, ends the loop.
    ''' </summary>
    Private Sub BinaryToByte()
        With New OpenFileDialog
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim fileName As String = .FileName
                Dim binStream As New FileStream(fileName, FileMode.Open)
                Dim newData As String
                While True
                    Try
                        newData = binStream.ReadByte.ToString
                        If newData = "-1" Then Exit While
                        Console.WriteLine(newData)

                    Catch ex As Exception
                        Exit While
                    End Try
                End While
            End If
        End With
    End Sub
#End Region

#Region " Menu Help "
    Private Sub menuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuAbout.Click
        With New frmAbout
            ' The About dialog inherits TopMost so it is not hidden behind a topmost palette.
            .TopMost = Me.TopMost
            .ShowDialog(_activeSkin, fColor, bgColor)
        End With
    End Sub

#End Region

#Region " Menu Layout "


    Private Sub menuLayout_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuLayout.DropDownOpening
        Dim item, subitem As ToolStripMenuItem
        ' Duo-colour mode always uses the 16-patch layout (menuMode_Click sets it), so every
        ' layout item is disabled and only 16-patch is shown checked.
        If menuMode_DuoColors.Checked Then
            For Each item In menuLayout.DropDownItems
                item.Enabled = False
                item.Checked = False
            Next
            menu16patch.Checked = True
        Else
            menu16patch.Enabled = True
            menu4patch.Enabled = True
            menuSlim.Enabled = True
            menuHuge.Enabled = True
            menuCustom.Enabled = True
            For Each subitem In menuLayout.DropDownItems
                subitem.Checked = False
            Next
            ' Outside duo-colour mode, the check mark is derived from the palette's actual style.
            ' An MxN layout counts as Slim or Huge only when all five dimensions match the values
            ' those items apply; anything else is shown as Custom.
            If _palette.Style = PaletteControl_new.pStyle.patch4 Then
                menu4patch.Checked = True
            ElseIf _palette.Style = PaletteControl_new.pStyle.patch16 Then
                menu16patch.Checked = True
            ElseIf _palette.Style = PaletteControl_new.pStyle.MxN Then
                If _palette.Rows = 17 And _palette.Cols = 5 And _palette.cWidth = 17 And _palette.cHeight = 17 And _palette.cGap = 1 Then
                    menuSlim.Checked = True
                ElseIf _palette.Rows = 17 And _palette.Cols = 30 And _palette.cWidth = 30 And _palette.cHeight = 30 And _palette.cGap = 1 Then
                    menuHuge.Checked = True
                Else
                    menuCustom.Checked = True
                End If
            Else
                menuCustom.Checked = True ' Should be custom
            End If

        End If
    End Sub
#End Region

    Private Sub menuMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuMode_Saturated.Click, menuMode_DuoColors.Click, menuMode_Standard.Click
        ' The three mode items act as a radio group; the swatch and eyedropper are shown again
        ' before the chosen mode may hide them.
        menuMode_DuoColors.Checked = False
        menuMode_Saturated.Checked = False
        menuMode_Standard.Checked = False
        CType(sender, ToolStripMenuItem).Checked = True
        pbCurrentColor.Visible = True
        cmdEyeDropper.Visible = True
        If menuMode_Saturated.Checked Then
            _palette.DuoColorMode = False
            ' Saturated mode narrows the saturation range to 0.7–1 and regenerates; the other
            ' modes restore the full 0–1 range.
            _palette.MinSaturation = 0.7
            _palette.MaxSaturation = 1
            _palette.StartColor = _palette.StartColor
        Else
            _palette.MinSaturation = 0
            _palette.MaxSaturation = 1
            If menuMode_DuoColors.Checked Then
                pbCurrentColor.Visible = False
                cmdEyeDropper.Visible = False
                ' In duo-colour mode the layout is switched to 16-patch before DuoColorMode is
                ' turned on, and the start-colour controls are hidden since this mode does not use
                ' them.
                _palette.SetPaletteStyle(PaletteControl_new.pStyle.patch16, 1, 1, 1, 1, 0)
                _palette.DuoColorMode = True
            Else
                _palette.DuoColorMode = False
                _palette.StartColor = _palette.StartColor
            End If
        End If
    End Sub

End Class
