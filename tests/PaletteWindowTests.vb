Imports QuabeZa_Pro

''' <summary>
''' Drives the palette window's current-colour box through the colour picker dialog and checks the
''' palette it regenerates.
''' </summary>
Public Class PaletteWindowTests
    ''' <summary>
    ''' Choosing a colour in the picker and pressing OK must update the box and regenerate the
    ''' palette around it; a second opening that is dismissed leaves the box alone.
    ''' </summary>
    <Fact>
    Public Sub ColourBoxOpensThePickerAndItsColourRegeneratesThePalette()
        Dim window As frmPalette = OpenWindow()
        Dim box As PictureBox = Part(Of PictureBox)(window, "pbCurrentColor")
        Dim before As Integer() = Argbs(Palette(window).ColorsList)
        ' The picker's HEX field is expected to show the box's colour, converted with the same
        ' helper.
        Dim hex As String = New LorvaFen.LorvaFen().RGBtoHEX(box.BackColor.R, box.BackColor.G, box.BackColor.B)
        Dim chosen As Color = Color.FromArgb(30, 120, 200)
        Dim shown As New List(Of String)
        Dialogs.Dismiss(Sub() Raise(box, "OnClick", EventArgs.Empty),
                        Sub(picker)
                            Dim hsMap As Image = Part(Of Panel)(picker, "pnHS").BackgroundImage
                            shown.Add(hsMap.Width & "x" & hsMap.Height)
                            shown.Add(Part(Of FlowLayoutPanel)(picker, "flowNamelist").Controls.Count.ToString)
                            shown.Add(Part(Of FlowLayoutPanel)(picker, "flowPalette").Controls.Count.ToString)
                            shown.Add(Part(Of FlowLayoutPanel)(picker, "flowHEX").Controls.OfType(Of ctlValueBox).Single.Value_Str)
                            Part(Of Panel)(picker, "pnSelectedColor").BackColor = chosen
                            Part(Of Button)(picker, "cmdOK").PerformClick()
                        End Sub)
        ' The picker shows a 360x100 hue-saturation map, 140 entries in the name list, one palette
        ' and the box's colour in hex.
        Assert.Equal({"360x100", "140", "1", hex}, shown)
        Assert.Equal(chosen.ToArgb, box.BackColor.ToArgb)
        ' Cell 8 of the default 16-patch layout holds the new start colour, and the other colours
        ' change with it.
        Assert.Equal(chosen.ToArgb, CType(Palette(window).ColorsList(8), Color).ToArgb)
        Assert.NotEqual(before, Argbs(Palette(window).ColorsList))

        ' Opening the picker again and dismissing it without OK keeps the chosen colour.
        Dialogs.Dismiss(Sub() Raise(box, "OnClick", EventArgs.Empty))
        Assert.Equal(chosen.ToArgb, box.BackColor.ToArgb)
        Shut(window)
    End Sub
End Class

''' <summary>
''' Checks the palette window's editing controls: the bottom slider, generation, undo and redo by
''' button and keyboard, and the layout and mode menus.
''' </summary>
Public Class PaletteEditingTests
    <Fact>
    Public Sub SuggestMoreSlidersUndoAndRedo()
        Dim window As frmPalette = OpenWindow()
        Dim undo As Button = Part(Of Button)(window, "cmdUndo"), redo As Button = Part(Of Button)(window, "cmdRedo")
        Dim first As Integer() = Argbs(Palette(window).ColorsList)
        Dim slider As ctlSlider = Part(Of Panel)(window, "pnBottControl").Controls.OfType(Of ctlSlider).First
        ' A click near the right end of the slider line moves the slider and sets the palette's dC
        ' from the slider value.
        Raise(Part(Of Panel)(slider, "pnSliderLine"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, slider.Width - 5, 2, 0))
        ' dC follows a log scale of the distance left to the maximum: with maximum 100 and value
        ' 90, 100 - 100 × log10(10) / log10(100) = 50. At the maximum, log10(0) has no finite
        ' value, so 100 is expected directly.
        Dim expected As Integer = If(slider.SliderValue = slider.SliderMaximum, 100,
            CInt(100 - 100 * Math.Log10(slider.SliderMaximum - slider.SliderValue) / Math.Log10(slider.SliderMaximum)))
        Assert.Equal(expected, Palette(window).dC)
        Dim second As Integer() = Argbs(Palette(window).ColorsList)
        Assert.NotEqual(first, second)

        ' Generate changes the colours but keeps cell 8, the start colour, and as the newest step
        ' leaves undo enabled and redo disabled.
        Part(Of Button)(window, "cmdGenerate").PerformClick()
        Dim third As Integer() = Argbs(Palette(window).ColorsList)
        Assert.NotEqual(second, third)
        Assert.Equal(first(8), third(8))
        Assert.True(undo.Enabled)
        Assert.False(redo.Enabled)

        ' Undo and redo walk the three states in order; Ctrl+Z and Ctrl+Y act like the buttons,
        ' and each button greys out at its end of the history.
        Press(Palette(window), Keys.Control Or Keys.Z)
        Assert.Equal(second, Argbs(Palette(window).ColorsList))
        Assert.True(redo.Enabled)
        undo.PerformClick()
        Assert.Equal(first, Argbs(Palette(window).ColorsList))
        Assert.False(undo.Enabled)
        Press(Palette(window), Keys.Control Or Keys.Y)
        Assert.Equal(second, Argbs(Palette(window).ColorsList))
        redo.PerformClick()
        Assert.Equal(third, Argbs(Palette(window).ColorsList))
        Assert.False(redo.Enabled)
        Assert.True(undo.Enabled)

        Dim handle As PictureBox = Part(Of PictureBox)(slider, "pbHandle")
        ' Dragging the handle to the full slider width gives dC 100.
        Raise(handle, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Raise(handle, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 1, slider.Width, 0, 0))
        Assert.Equal(100, Palette(window).dC)
        ' A click 2 pixels from the right end snaps to the maximum.
        Raise(Part(Of Panel)(slider, "pnSliderLine"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, slider.Width - 2, 2, 0))
        Assert.Equal(slider.SliderMaximum, slider.SliderValue)
        ' With the minimum raised to 10, a value of 10 puts the handle at the far left.
        slider.SliderMinimum = 10
        slider.SliderValue = 10
        Assert.Equal(0, handle.Left)
        Shut(window)
    End Sub

    ''' <summary>
    ''' Saturated mode keeps every colour but the start cell at saturation 0.7 or higher; duo-colour
    ''' mode forces the 16-patch layout and shows the duo panel; standard mode clears both.
    ''' </summary>
    <Fact>
    Public Sub ModesSaturatedAndDuoColour()
        Dim window As frmPalette = OpenWindow()
        Dim gc As New LorvaFen.LorvaFen
        Part(Of PictureBox)(window, "pbCurrentColor").BackColor = Color.FromArgb(200, 30, 40)
        MenuItem(window, "menuMode_Saturated").PerformClick()
        Dim h, s, b As Double
        For i As Integer = 0 To 16
            ' Cell 8 holds the start colour set on the box, so it is skipped.
            If i = 8 Then Continue For
            gc.RGBtoHSB(CType(Palette(window).ColorsList(i), Color), h, s, b)
            Assert.InRange(s, 0.7, 1.0)
        Next
        MenuItem(window, "menu4patch").PerformClick()
        MenuItem(window, "menuMode_DuoColors").Visible = True
        ' Duo-colour mode is chosen after switching to 4-patch, and it must still come up in the
        ' 16-patch layout.
        MenuItem(window, "menuMode_DuoColors").PerformClick()
        Assert.True(Palette(window).DuoColorMode)
        Assert.Equal(LorvaFen.PaletteControl_new.pStyle.patch16, Palette(window).Style)
        Assert.True(Part(Of Panel)(Palette(window), "pnDuoColors").Visible)
        MenuItem(window, "menuLayout").ShowDropDown()
        MenuItem(window, "menuLayout").HideDropDown()

        Dim first As Panel = Part(Of Panel)(Palette(window), "pnColor1")
        Dim colour As Color = first.BackColor
        ' Reads a non-public property of the palette by name, so its context menu and menu item
        ' can be reached.
        Dim member = Function(name As String) Palette(window).GetType.GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Palette(window))
        ' A Tag of 1 is expected to make the pick act on the first duo colour panel.
        CType(member("ctxDuoColor"), ContextMenuStrip).Tag = 1
        ' The pick opens a modal picker; after a second, a right click sent through xdotool closes
        ' it, and the panel colour must stay unchanged.
        Dim cancel = Threading.Tasks.Task.Run(Sub()
                                                  Threading.Thread.Sleep(1000)
                                                  Process.Start("xdotool", "click 3").WaitForExit()
                                              End Sub)
        CType(member("ctxDuo_PickColor"), ToolStripMenuItem).PerformClick()
        cancel.Wait()
        Assert.Equal(colour, first.BackColor)

        ' Standard mode resets MinSaturation to 0 and re-enables the custom layout item.
        MenuItem(window, "menuMode_Standard").PerformClick()
        Assert.False(Palette(window).DuoColorMode)
        Assert.Equal(0.0, Palette(window).MinSaturation)
        MenuItem(window, "menuLayout").ShowDropDown()
        Assert.True(MenuItem(window, "menuCustom").Enabled)
        MenuItem(window, "menuLayout").HideDropDown()
        Shut(window)
    End Sub

    ''' <summary>
    ''' Each layout menu item resizes the window so the white panel spans the client width; 4-patch
    ''' and 16-patch share a size, which gives three distinct sizes over four items.
    ''' </summary>
    <Fact>
    Public Sub LayoutsFromTheMenuResizeTheWindow()
        Dim window As frmPalette = OpenWindow()
        Dim sizes As New List(Of Size)
        For Each item In {"menu4patch", "menuSlim", "menuHuge", "menu16patch"}
            MenuItem(window, item).PerformClick()
            sizes.Add(window.Size)
            Assert.Equal(window.ClientSize.Width, Part(Of Panel)(window, "pnWhite").Width)
        Next
        Assert.Equal(LorvaFen.PaletteControl_new.pStyle.patch16, Palette(window).Style)
        Assert.Equal(sizes(0), sizes(3))
        Assert.Equal(3, sizes.Distinct.Count)
        MenuItem(window, "menuSlim").PerformClick()
        ' Slim is a 17 × 5 grid of 17-pixel cells with a 1-pixel gap, so it holds 85 colours.
        Assert.Equal({17, 5, 17, 17, 1}, {Palette(window).Rows, Palette(window).Cols, Palette(window).cWidth, Palette(window).cHeight, Palette(window).cGap})
        Assert.Equal(85, Palette(window).ColorsList.Count)

        MenuItem(window, "menuCustom").Visible = True
        ' The custom layout dialog's first two value boxes set rows and columns; 3 × 6 gives 18
        ' colours, and the window must be at least as wide as the palette.
        Dialogs.Dismiss(Sub() MenuItem(window, "menuCustom").PerformClick(),
                        Sub(f)
                            Dim boxes = f.Controls.OfType(Of ctlValueBox).ToList
                            boxes(0).Value_Int = 3
                            boxes(1).Value_Int = 6
                            f.Controls.OfType(Of Button).First(Function(x) x.Text = "OK").PerformClick()
                        End Sub)
        Assert.Equal({3, 6}, {Palette(window).Rows, Palette(window).Cols})
        Assert.Equal(18, Palette(window).ColorsList.Count)
        Assert.True(window.Width >= Palette(window).Width)
        Shut(window)
    End Sub
End Class

''' <summary>
''' Checks cell selection, the colour formats shown, locking, dragging, clipboard copy and paste,
''' and dragging colours out to swatch windows.
''' </summary>
Public Class CellTests
    <Fact>
    Public Sub SelectingACellShowsItsValueInTheChosenFormat()
        Dim window As frmPalette = OpenWindow()
        Dim p = Palette(window)
        Dim status As TextBox = Part(Of TextBox)(window, "tbStatus")
        Click(p, Centre(p, 2))
        Dim c As Color = CType(p.ColorsList(2), Color)
        ' Selecting cell 2 shows its RGB value in the status box; keys 2, 3 and 1 switch to HEX,
        ' HSB and RGB, and the menu item switches to CMYK.
        Assert.Equal("RGB (" & c.R & ", " & c.G & ", " & c.B & ")", status.Text.Trim)
        Press(p, Keys.D2)
        Assert.Equal("HEX (" & New LorvaFen.LorvaFen().RGBtoHEX(c.R, c.G, c.B) & ")", status.Text.Trim)
        Press(p, Keys.D3)
        Assert.StartsWith("HSB (", status.Text)
        MenuItem(window, "menuShowCMYK").PerformClick()
        Dim k, m, y, cy As Integer
        ' RGBtoCMYK returns the text shown and fills the four channel arguments as it goes.
        Assert.Equal("CMYK (" & New LorvaFen.LorvaFen().RGBtoCMYK(c.R, c.G, c.B, cy, m, y, k) & ")", status.Text.Trim)
        Press(p, Keys.D1)
        Assert.StartsWith("RGB (", status.Text)

        ' The properties dialog lists the value as "RGB", a tab, ": " and the channels separated
        ' by commas.
        Dim shown = Dialogs.Dismiss(Sub() ContextItem(p, "ctxProperties").PerformClick())
        Assert.Contains("RGB" & vbTab & ": " & c.R & "," & c.G & "," & c.B, shown.Single)
        Shut(window)
    End Sub

    <Fact>
    Public Sub LockedCellsKeepTheirColoursAndDraggingSwaps()
        Dim window As frmPalette = OpenWindow()
        Dim p = Palette(window)
        ' A Ctrl+click, sent through xdotool at the cell's screen position, locks cell 1; cell 3
        ' is then locked through the context menu.
        Xdotool("mousemove " & p.PointToScreen(Centre(p, 1)).X & " " & p.PointToScreen(Centre(p, 1)).Y & " keydown ctrl click 1 keyup ctrl")
        Assert.True(CBool(p.IsLockedList(1)))
        Click(p, Centre(p, 3))
        ContextItem(p, "ctxLock").PerformClick()
        Dim kept As Integer() = Argbs(p.ColorsList)
        Part(Of Button)(window, "cmdGenerate").PerformClick()
        Dim after As Integer() = Argbs(p.ColorsList)
        ' Generating keeps both locked cells but changes the unlocked cell 4.
        Assert.Equal({kept(1), kept(3)}, {after(1), after(3)})
        Assert.NotEqual(kept(4), after(4))

        ContextItem(p, "ctxUnlockAll").PerformClick()
        Assert.DoesNotContain(True, p.IsLockedList.Cast(Of Boolean))
        ContextItem(p, "ctxLockAll").PerformClick()
        Assert.DoesNotContain(False, p.IsLockedList.Cast(Of Boolean))
        ContextItem(p, "ctxUnlockAll").PerformClick()

        ' Dragging cell 4 onto cell 12 swaps their colours.
        Click(p, Centre(p, 4), Centre(p, 12))
        Assert.Equal({after(12), after(4)}, {Argbs(p.ColorsList)(4), Argbs(p.ColorsList)(12)})
        Shut(window)
    End Sub

    <Fact>
    Public Sub CopyAndPasteHexThroughTheClipboard()
        Dim window As frmPalette = OpenWindow()
        Dim p = Palette(window)
        Dim c As Color = CType(p.ColorsList(5), Color)
        Dim at As Point = p.PointToScreen(Centre(p, 5))
        ' Ctrl+C after clicking cell 5 copies its hex text as RGBtoHEX gives it; Ctrl+V on cell 6
        ' accepts text with a leading '#'.
        Xdotool("mousemove " & at.X & " " & at.Y & " click 1 key ctrl+c")
        Assert.Equal(New LorvaFen.LorvaFen().RGBtoHEX(c.R, c.G, c.B), Clipboard.GetText)
        Clipboard.SetText("#1A2B3C")
        at = p.PointToScreen(Centre(p, 6))
        Xdotool("mousemove " & at.X & " " & at.Y & " click 1 key ctrl+v")
        Assert.Equal(Color.FromArgb(&H1A, &H2B, &H3C).ToArgb, CType(p.ColorsList(6), Color).ToArgb)
        Shut(window)
    End Sub

    <Fact>
    Public Sub DraggingOutOpensSwatchesOnlyWhenEnabled()
        Dim window As frmPalette = OpenWindow()
        Dim p = Palette(window)
        ' With swatches off, dragging a colour out opens no sampler window.
        Click(p, Centre(p, 2), New Point(-40, -40))
        Assert.Empty(Application.OpenForms.OfType(Of frmColorSampler))
        ' The private flag is set by reflection to turn swatches on.
        GetType(frmPalette).GetField("_SwatchEnabled", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(window, True)
        MenuItem(window, "menuShowHEX").PerformClick()
        Click(p, Centre(p, 2), New Point(-40, -40))
        Dim swatch As frmColorSampler = Application.OpenForms.OfType(Of frmColorSampler).Single
        Dim c As Color = CType(p.ColorsList(2), Color)
        ' The sampler's label follows the window's display format and changes from HEX to RGB when
        ' key 1 is pressed.
        Assert.Equal("HEX (" & New LorvaFen.LorvaFen().RGBtoHEX(c.R, c.G, c.B) & ")", swatch.Controls.OfType(Of Label).Single.Text)
        Press(p, Keys.D1)
        Assert.Equal("RGB (" & c.R & ", " & c.G & ", " & c.B & ")", swatch.Controls.OfType(Of Label).Single.Text)
        ' SwatchCount counts open samplers and drops to 0 once the sampler closes.
        Assert.Equal(1, window.SwatchCount)
        swatch.Close()
        Assert.Equal(0, window.SwatchCount)
        Shut(window)
    End Sub
End Class
