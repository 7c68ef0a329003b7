Imports LorvaFen

Public Class PaletteControlNewTests
    ''' <summary>
    ''' Walks one control through a layout change, undo and redo, a drag swap, a sort and a
    ''' generation, checking that undo restores the earlier colours each time.
    ''' </summary>
    <Fact>
    Public Sub LayoutUndoRedoSwapAndSort()
        Dim p As New PaletteControl_new
        ' The default layout is the 16-patch one, and it holds 17 colours.
        Assert.Equal(17, p.ColorsList.Count)
        p.SetPaletteStyle(PaletteControl_new.pStyle.MxN, 2, 3, 20, 20, 1)
        Assert.Equal(6, p.ColorsList.Count)
        ' With 20x20 cells and a gap of 1, each cell takes 21 pixels, so 3 columns give 3 × 21 =
        ' 63 wide and 2 rows give 2 × 21 = 42 high.
        Assert.Equal(New Size(63, 42), p.Size)
        ' One undo takes the layout back to the 16-patch start and returns 0; redo then reapplies
        ' the 2x3 grid.
        Assert.Equal(0, p.Undo())
        Assert.Equal(PaletteControl_new.pStyle.patch16, p.Style)
        Assert.Equal(17, p.ColorsList.Count)
        p.Redo()
        Assert.Equal(6, p.ColorsList.Count)

        Dim before As ArrayList = p.ColorsList
        ' Dragging from the centre of cell 0 to the centre of cell 4 swaps those two colours, and
        ' undo puts cell 0 back.
        Click(p, Centre(p, 0), Centre(p, 4))
        Assert.Equal(before(4), p.ColorsList(0))
        Assert.Equal(before(0), p.ColorsList(4))
        p.Undo()
        Assert.Equal(before(0), p.ColorsList(0))

        p.SortBy(PaletteControl_new.SortByValues.R)
        ' After sorting by red, the red channels must already be in ascending order.
        Dim reds = p.ColorsList.Cast(Of Color).Select(Function(c) CInt(c.R)).ToList
        Assert.Equal(reds.OrderBy(Function(r) r), reds)

        ' ARGB values are captured before generating, so undo is checked against the exact
        ' colours, not just their count.
        Dim filled As Integer() = Argbs(p.ColorsList)
        ' Generating a 4-step black-to-white ramp replaces the whole list, shrinking it to 4
        ' colours.
        p.GenerateColors_LinearInBetweenRGB(Color.Black, Color.White, 4)
        Assert.Equal(4, p.ColorsList.Count)
        p.Undo()
        Assert.Equal(filled, Argbs(p.ColorsList))

        ' Turning on duo-colour mode forces the 16-patch layout and places the duo panel exactly
        ' over the start cell's rectangle.
        p.DuoColorMode = True
        Assert.Equal(PaletteControl_new.pStyle.patch16, p.Style)
        Assert.Equal(p.Rect(p.StartIndex), Part(Of Panel)(p, "pnDuoColors").Bounds)
    End Sub

    ''' <summary>
    ''' Dropping a dragged cell outside the control raises an event carrying the dragged colours:
    ''' only the pressed cell when nothing is selected, every colour when all are selected.
    ''' </summary>
    <Fact>
    Public Sub DropOutsideHandsOnTheDraggedColours()
        Dim p As New PaletteControl_new
        Dim dropped As ArrayList = Nothing
        AddHandler p.PaletteControl_DropOutsideEvent, Sub(s, e) dropped = e.allColors
        ' The point (-20, -20) lies outside the control, so the release counts as a drop outside.
        Click(p, Centre(p, 2), New Point(-20, -20))
        Assert.Equal({p.ColorsList(2)}, dropped.ToArray)

        p.SetSelectStatus_All(True)
        Click(p, Centre(p, 2), New Point(-20, -20))
        ' Both sides are sorted by ARGB, so the check covers which colours came through, not their
        ' order.
        Assert.Equal(p.ColorsList.Cast(Of Color).Select(Function(c) c.ToArgb).OrderBy(Function(c) c), dropped.Cast(Of Color).Select(Function(c) c.ToArgb).OrderBy(Function(c) c))
    End Sub

    ''' <summary>
    ''' Locking a cell must keep its colour when a new start colour regenerates the palette, while
    ''' the other cells stay unlocked.
    ''' </summary>
    <Fact>
    Public Sub LockedCellsKeepTheirColourThroughGeneration()
        Dim p As New PaletteControl_new
        p.SetPaletteStyle(PaletteControl_new.pStyle.MxN, 2, 2, 20, 20, 1)
        ' The arguments 5, 5 are expected to lock cell 0 only, as the asserts below confirm for
        ' cells 0 and 1.
        p.SetLockStatus(True, 5, 5)
        Dim kept As Color = CType(p.ColorsList(0), Color)
        ' Setting the start colour regenerates the palette; the locked cell must keep its colour.
        p.StartColor = Color.FromArgb(10, 200, 30)
        Assert.Equal(kept, p.ColorsList(0))
        Assert.True(CBool(p.IsLockedList(0)))
        Assert.False(CBool(p.IsLockedList(1)))
    End Sub
End Class

''' <summary>
''' Saves and loads palette files in the current and legacy formats and checks the bytes written by
''' each export format.
''' </summary>
Public Class FileIOTests
    ''' <summary>
    ''' All files go to one shared folder under the temp directory.
    ''' </summary>
    Private ReadOnly dir As String = IO.Path.Combine(IO.Path.GetTempPath, "lorvafen-tests")

    Private Function PathOf(ByVal name As String) As String
        ' The folder is created on every call, so each test can run alone or in any order.
        IO.Directory.CreateDirectory(dir)
        Return IO.Path.Combine(dir, name)
    End Function

    ''' <summary>
    ''' A v3 save must load back with the same style, layout numbers and colours.
    ''' </summary>
    <Fact>
    Public Sub XmlPalRoundTrips()
        Dim p As New PaletteControl_new
        p.SetPaletteStyle(PaletteControl_new.pStyle.MxN, 3, 4, 25, 20, 2)
        ' The name holds a space and an ampersand, checking that such characters survive the save
        ' and load.
        Dim file As String = PathOf("round & copy.pal")
        ' Saving in the v3 format returns the path written, while the v2 format is expected to
        ' return an empty string.
        Assert.Equal(file, p.gcFileIO.SaveAs(p, file, PaletteControl_new.FileIOFormat.QUABEZA_3_PAL))
        Assert.Equal("", p.gcFileIO.SaveAs(p, PathOf("v2.pal"), PaletteControl_new.FileIOFormat.QUABEZA_2_PAL))
        Dim loaded As PaletteControl_new = Nothing
        ' Loading the v3 file must show no dialog.
        Assert.Empty(Dialogs.Dismiss(Sub() loaded = p.gcFileIO.Load(file)))
        Assert.Equal(PaletteControl_new.pStyle.MxN, loaded.Style)
        Assert.Equal({3, 4, 25, 20, 2}, {loaded.Rows, loaded.Cols, loaded.cWidth, loaded.cHeight, loaded.cGap})
        Assert.Equal(p.ColorsList.Cast(Of Color).Select(Function(c) c.ToArgb), loaded.ColorsList.Cast(Of Color).Select(Function(c) c.ToArgb))
    End Sub

    ''' <summary>
    ''' A legacy control's binary save must load through the new file reader with its 17 colours in
    ''' index order and its start colour.
    ''' </summary>
    <Fact>
    Public Sub OldBinaryPalLoadsThroughFileIO()
        Dim old As New PaletteControl(PaletteStyle.Patch16, Color.Olive)
        Dim file As String = PathOf("old.pal")
        old.saveToFile(file)
        Dim loaded As PaletteControl_new = New FileIO().Load(file)
        Assert.Equal(PaletteControl_new.pStyle.patch16, loaded.Style)
        For i As Integer = 0 To 16
            Assert.Equal(CType(old.Cells.GetCell(i), Cell).cColor, loaded.ColorsList(i))
        Next
        Assert.Equal(Color.Olive.ToArgb, loaded.StartColor.ToArgb)
    End Sub

    ''' <summary>
    ''' Neither plain text nor a binary table shaped like the legacy save loads; both end with a
    ''' deserializing error dialog and no palette.
    ''' </summary>
    <Fact>
    Public Sub FileInNeitherFormatLoadsNothing()
        Dim file As String = PathOf("junk.pal")
        IO.File.WriteAllText(file, "not a palette")
        Dim loaded As PaletteControl_new = Nothing
        Dim shown = Dialogs.Dismiss(Sub() loaded = New FileIO().Load(file))
        Assert.Null(loaded)
        Assert.Contains(shown, Function(t) t.StartsWith("Error deserializating"))

        ' The table mirrors the legacy layout, with a "layout" entry plus each cell keyed by its
        ' location string, and has an extra "note" entry holding a Version.
        Dim table As New Hashtable From {{"layout", PaletteStyle.Patch16}, {"note", New Version(1, 0)}}
        For Each c As Cell In New PaletteControl(PaletteStyle.Patch16, Color.Olive).Cells.Values
            table.Add(c.Rect.Location.ToString, c)
        Next
        Using s As New IO.FileStream(file, IO.FileMode.Create)
            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            formatter.Serialize(s, table)
        End Using
        loaded = Nothing
        shown = Dialogs.Dismiss(Sub() loaded = New FileIO().Load(file))
        Assert.Null(loaded)
        Assert.Contains(shown, Function(t) t.StartsWith("Error deserializating"))
    End Sub

    ''' <summary>
    ''' Exports a 1 × 2 palette to each format and checks the leading bytes or lines against the
    ''' known layout of that format.
    ''' </summary>
    <Fact>
    Public Sub ExportsWriteTheirFormats()
        Dim p As New PaletteControl_new
        p.SetPaletteStyle(PaletteControl_new.pStyle.MxN, 1, 2, 30, 30, 0)
        Dim c0 As Color = CType(p.ColorsList(0), Color), c1 As Color = CType(p.ColorsList(1), Color)
        Dim fio As FileIO = p.gcFileIO

        fio.SaveAs(p, PathOf("p.aco"), PaletteControl_new.FileIOFormat.ADOBE_ACO)
        Dim aco As Byte() = IO.File.ReadAllBytes(PathOf("p.aco"))
        ' ACO version 1 block: version 1, count 2, colour space 0, then each channel as a 16-bit
        ' value with its byte repeated (red 200 becomes 200, 200), then a zero fourth word.
        Assert.Equal({0, 1, 0, 2, 0, 0, c0.R, c0.R, c0.G, c0.G, c0.B, c0.B, 0, 0}, aco.Take(14).Select(Function(b) CInt(b)).ToArray)
        ' Each version-1 entry takes 10 bytes, so 4 header bytes plus 2 × 10 put the version-2
        ' block at offset 24, again starting with version 2 and count 2.
        Assert.Equal({0, 2, 0, 2}, aco.Skip(24).Take(4).Select(Function(b) CInt(b)).ToArray)

        fio.SaveAs(p, PathOf("p.ase"), PaletteControl_new.FileIOFormat.ADOBE_ASE)
        Dim ase As Byte() = IO.File.ReadAllBytes(PathOf("p.ase"))
        ' The ASE signature is followed by a block count of 2 in the last byte of the 12-byte
        ' header.
        Assert.Equal("ASEF", Text.Encoding.ASCII.GetString(ase, 0, 4))
        Assert.Equal(2, ase(11))
        Assert.Equal("RGB ", Text.Encoding.ASCII.GetString(ase, 22, 4))
        ' The four bytes after the "RGB " model tag hold red as a big-endian float equal to R /
        ' 255; they are reversed here for BitConverter.
        Dim red As Byte() = ase.Skip(26).Take(4).Reverse.ToArray
        Assert.Equal(c0.R / 255.0F, BitConverter.ToSingle(red, 0))

        fio.SaveAs(p, PathOf("p.gpl"), PaletteControl_new.FileIOFormat.GIMP_GPL)
        Dim gpl As String() = IO.File.ReadAllLines(PathOf("p.gpl"))
        Assert.Equal("GIMP Palette", gpl(0))
        Assert.Equal(String.Format("{0,3} {1,3} {2,3}" & vbTab & "Color1", c1.R, c1.G, c1.B), gpl(5))

        p.SetPaletteStyle(PaletteControl_new.pStyle.MxN, 10, 13, 5, 5, 0)
        fio.SaveAs(p, PathOf("big.aco"), PaletteControl_new.FileIOFormat.ADOBE_ACO)
        ' A 10x13 grid gives 130 colours, written as the count 0, 130 after version 0, 1.
        Assert.Equal({0, 1, 0, 130}, IO.File.ReadAllBytes(PathOf("big.aco")).Take(4).Select(Function(b) CInt(b)).ToArray)

        ' Each image export must start with its format's magic bytes, compared as hex once the
        ' dashes from BitConverter are removed.
        Dim signatures As New Dictionary(Of PaletteControl_new.FileIOFormat, String) From {
            {PaletteControl_new.FileIOFormat.IMAGE_BMP, "424D"}, {PaletteControl_new.FileIOFormat.IMAGE_PNG, "89504E47"},
            {PaletteControl_new.FileIOFormat.IMAGE_JPG, "FFD8"}, {PaletteControl_new.FileIOFormat.IMAGE_GIF, "47494638"}}
        For Each kv In signatures
            Dim file As String = PathOf("p." & kv.Key.ToString)
            fio.SaveAs(p, file, kv.Key)
            Assert.StartsWith(kv.Value, BitConverter.ToString(IO.File.ReadAllBytes(file)).Replace("-", ""))
        Next
    End Sub
End Class

''' <summary>
''' Checks the legacy control: its built-in layouts, rebuilding, moving colours and its file
''' exports.
''' </summary>
Public Class LegacyPaletteControlTests
    <Fact>
    Public Sub LayoutsBuildTheirCells()
        ' Each entry gives the cell count, width, height and start cell index; -1 means no fixed
        ' start cell, so Math.Max makes cell 0 the one checked for the start colour.
        Dim expected As New Dictionary(Of PaletteStyle, Integer()) From {
            {PaletteStyle.Patch16, {17, 400, 300, 8}}, {PaletteStyle.Patch4, {5, 400, 300, 3}},
            {PaletteStyle.Slim, {85, 89, 305, -1}}, {PaletteStyle.CustomMxN, {100, 295, 295, -1}},
            {PaletteStyle.Huge, {510, 929, 526, -1}}}
        For Each kv In expected
            Dim p As New PaletteControl(kv.Key, Color.Teal)
            Assert.Equal({kv.Value(0), kv.Value(1), kv.Value(2)}, {p.Cells.Count, p.Width, p.Height})
            Dim start As Cell = p.Cells.GetCell(Math.Max(kv.Value(3), 0))
            Assert.Equal(Color.Teal.ToArgb, start.cColor.ToArgb)
            ' Every cell found by index must be the same object that is stored under the key made
            ' from its rectangle's location.
            For i As Integer = 0 To p.Cells.Count - 1
                Assert.Same(p.Cells(CType(p.Cells.GetCell(i), Cell).Rect.Location.ToString), p.Cells.GetCell(i))
            Next
        Next
    End Sub

    <Fact>
    Public Sub RedrawKeepsColoursAndLockedCellsSurviveGeneration()
        Dim p As New PaletteControl(PaletteStyle.CustomMxN, Color.Teal)
        Dim c5 As Color = CType(p.Cells.GetCell(5), Cell).cColor
        CType(p.Cells.GetCell(5), Cell).isLocked = True
        ' Changing rows and columns and then reassigning the style rebuilds the grid to 2 × 3 = 6
        ' cells, keeping cell 5's colour.
        p.CellsRow = 2
        p.CellsColumn = 3
        p.Style = PaletteStyle.CustomMxN
        Assert.Equal(6, p.Cells.Count)
        Assert.Equal(c5, CType(p.Cells.GetCell(5), Cell).cColor)
        p.redrawPalette()
        ' Cell 5 is locked again after the redraw and before generating, and it must keep its
        ' colour.
        CType(p.Cells.GetCell(5), Cell).isLocked = True
        p.GenerateColors()
        Assert.Equal(c5, CType(p.Cells.GetCell(5), Cell).cColor)
    End Sub

    <Fact>
    Public Sub DragAndKeysMoveColours()
        Dim p As New PaletteControl(PaletteStyle.Slim, Color.Teal)
        Dim c0 As Color = CType(p.Cells.GetCell(0), Cell).cColor, c1 As Color = CType(p.Cells.GetCell(1), Cell).cColor
        ' An empty cell list returns Nothing for a lookup.
        Assert.Null(New CellList().GetCell(0, 0))
        ' Releasing the Right key swaps the first cell's colour with its right neighbour; dragging
        ' from (25, 5) back to (5, 5) swaps them back.
        Raise(p, "OnKeyUp", New KeyEventArgs(Keys.Right))
        Assert.Equal(c1, CType(p.Cells.GetCell(0, 0), Cell).cColor)
        Assert.Equal(c0, CType(p.Cells.GetCell(0, 1), Cell).cColor)
        Click(p, New Point(25, 5), New Point(5, 5))
        Assert.Equal(c0, CType(p.Cells.GetCell(0, 0), Cell).cColor)
    End Sub

    <Fact>
    Public Sub ExportsWriteTheirFiles()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath, "lorvafen-legacy")
        IO.Directory.CreateDirectory(dir)
        ' The folder is emptied first, so the appending exports are checked against fresh files.
        For Each f In IO.Directory.GetFiles(dir)
            IO.File.Delete(f)
        Next
        Dim p As New PaletteControl(PaletteStyle.Patch4, Color.Teal)
        Dim colours = Enumerable.Range(0, 5).Select(Function(i) CType(p.Cells.GetCell(i), Cell).cColor).ToList

        p.saveToFile(IO.Path.Combine(dir, "p.pal"))
        Dim back As New PaletteControl(PaletteStyle.Patch16, Color.White)
        ' Loading a Patch4 file into a Patch16 control switches it to Patch4 and restores the five
        ' colours in order.
        Assert.True(back.loadFromFile(IO.Path.Combine(dir, "p.pal")))
        Assert.Equal(PaletteStyle.Patch4, back.Style)
        Assert.Equal(colours, Enumerable.Range(0, 5).Select(Function(i) CType(back.Cells.GetCell(i), Cell).cColor).ToList)

        p.toACO(IO.Path.Combine(dir, "p.aco"))
        Dim aco As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(dir, "p.aco"))
        Assert.Equal({0, 1, 0, 5, 0, 0, colours(0).R, colours(0).R}, aco.Take(8).Select(Function(b) CInt(b)).ToArray)

        Dim huge As New PaletteControl(PaletteStyle.Huge, Color.Teal)
        huge.toACO(IO.Path.Combine(dir, "p.aco"))
        ' The Huge layout has 510 cells, written as the count bytes 1, 254, since 1 × 256 + 254 =
        ' 510.
        Assert.Equal({0, 1, 1, 254}, IO.File.ReadAllBytes(IO.Path.Combine(dir, "p.aco")).Take(4).Select(Function(b) CInt(b)).ToArray)

        p.toRhino3Palette(IO.Path.Combine(dir, "p.txt"), "teal")
        ' Exporting twice to the same file must still leave exactly five lines prefixed with the
        ' given name.
        p.toRhino3Palette(IO.Path.Combine(dir, "p.txt"), "teal")
        Assert.Equal(5, IO.File.ReadAllLines(IO.Path.Combine(dir, "p.txt")).Count(Function(l) l.StartsWith("teal_")))

        ' The swatch export shows one dialog and writes XML whose root has 40 child elements.
        Dim shown = Dialogs.Dismiss(Sub() p.toSWPalette(IO.Path.Combine(dir, "p.sldcolorswatch"), "teal"))
        Assert.Single(shown)
        Dim sw = XDocument.Load(IO.Path.Combine(dir, "p.sldcolorswatch"))
        Assert.Equal(40, sw.Root.Elements.Count)

        p.saveAsImage(IO.Path.Combine(dir, "p.png"), Imaging.ImageFormat.Png)
        Using img As New Bitmap(IO.Path.Combine(dir, "p.png"))
            ' The image keeps the control's 400x300 size, and its centre pixel takes the colour of
            ' cell 3.
            Assert.Equal(New Size(400, 300), img.Size)
            Assert.Equal(colours(3).ToArgb, img.GetPixel(200, 150).ToArgb)
        End Using
    End Sub
End Class
