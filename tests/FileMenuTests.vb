Imports QuabeZa_Pro

Public Class FileMenuTests
    Private ReadOnly dir As String = IO.Path.Combine(IO.Path.GetTempPath, "quabeza-files")

    Public Sub New()
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        IO.Directory.CreateDirectory(dir)
    End Sub

    <Fact>
    Public Sub NewWindowFromTheMenuAndCtrlN()
        Dim window As frmPalette = OpenWindow()
        Dim before As Integer = Application.OpenForms.OfType(Of frmPalette).Count
        MenuItem(window, "menuNew").PerformClick()
        Press(Palette(window), Keys.Control Or Keys.N)
        Dim opened = Application.OpenForms.OfType(Of frmPalette).Where(Function(f) f IsNot window).ToList
        Assert.Equal(before + 2, Application.OpenForms.OfType(Of frmPalette).Count)
        Assert.All(opened, Sub(f) Assert.Equal(17, Palette(f).ColorsList.Count))
        opened.ForEach(AddressOf Shut)
        Shut(window)
    End Sub

    <Fact>
    Public Sub SaveAsWritesEachFormatItsFilterNames()
        Dim window As frmPalette = OpenWindow()
        Dim colours As Integer() = Argbs(Palette(window).ColorsList)
        Dim signatures As String() = {"3C3F786D6C", "00010011", "41534546", "47494D50", "424D", "89504E47", "FFD8", "47494638"}
        Dim names As String() = {"p.pal", "p.aco", "p.ase", "p.gpl", "p.bmp", "p.png", "p.jpeg", "p.gif"}
        For i As Integer = 0 To 7
            Dim file As String = IO.Path.Combine(dir, names(i))
            If i = 0 Then
                Dialogs.Dismiss(Sub() Press(Palette(window), Keys.Control Or Keys.S), Choose(file, i))
            Else
                Dialogs.Dismiss(Sub() MenuItem(window, "menuSaveAs").PerformClick(), Choose(file, i))
            End If
            Assert.StartsWith(signatures(i), BitConverter.ToString(IO.File.ReadAllBytes(file)).Replace("-", ""))
        Next
        Assert.Equal(colours, Argbs(New LorvaFen.FileIO().Load(IO.Path.Combine(dir, "p.pal")).ColorsList))
        Assert.Equal("Palette Saved.", Part(Of TextBox)(window, "tbStatus").Text)
        Shut(window)
    End Sub

    <Fact>
    Public Sub OpenLoadsXmlAndOldPalettesAndKeepsThePaletteOnABadFile()
        Dim window As frmPalette = OpenWindow()
        Dim xml As New LorvaFen.PaletteControl_new
        xml.SetPaletteStyle(LorvaFen.PaletteControl_new.pStyle.MxN, 2, 3, 40, 40, 2)
        xml.gcFileIO.SaveAs(xml, IO.Path.Combine(dir, "xml.pal"), LorvaFen.PaletteControl_new.FileIOFormat.QUABEZA_3_PAL)
        Dialogs.Dismiss(Sub() Press(Palette(window), Keys.Control Or Keys.O), Choose(IO.Path.Combine(dir, "xml.pal")))
        Assert.Equal(Argbs(xml.ColorsList), Argbs(Palette(window).ColorsList))
        Assert.Equal("Palette Loaded.", Part(Of TextBox)(window, "tbStatus").Text)

        Dim old As New LorvaFen.PaletteControl(LorvaFen.PaletteStyle.Patch4, Color.Orchid)
        old.saveToFile(IO.Path.Combine(dir, "old.pal"))
        Dialogs.Dismiss(Sub() MenuItem(window, "menuOpen").PerformClick(), Choose(IO.Path.Combine(dir, "old.pal")))
        Assert.Equal(LorvaFen.PaletteControl_new.pStyle.patch4, Palette(window).Style)
        Assert.Equal(Color.Orchid.ToArgb, Part(Of PictureBox)(window, "pbCurrentColor").BackColor.ToArgb)

        IO.File.WriteAllText(IO.Path.Combine(dir, "bad.pal"), "neither format")
        Dim kept As Integer() = Argbs(Palette(window).ColorsList)
        Dim shown As New List(Of String)
        Dialogs.Dismiss(Sub() MenuItem(window, "menuOpen").PerformClick(),
                        Sub(f)
                            If f.Controls.OfType(Of ComboBox).Any Then
                                Choose(IO.Path.Combine(dir, "bad.pal"))(f)
                            Else
                                shown.Add(MessageText(f))
                                f.Close()
                            End If
                        End Sub)
        Assert.Equal(kept, Argbs(Palette(window).ColorsList))
        Assert.Contains(shown, Function(t) t.StartsWith("Invalid File Format"))
        Shut(window)
    End Sub

    <Fact>
    Public Sub AlwaysOnTopAutoHideAndExit()
        Dim window As frmPalette = OpenWindow()
        MenuItem(window, "menuAlwaysOnTop").PerformClick()
        Assert.Equal(MenuItem(window, "menuAlwaysOnTop").Checked, window.TopMost)
        Assert.True(MenuItem(window, "menuAutoHide").Checked)
        Raise(window, "OnDeactivate", EventArgs.Empty)
        Assert.Equal(Palette(window).Width + 18, window.Region.GetBounds(window.CreateGraphics).Width, 0)
        Raise(window, "OnActivated", EventArgs.Empty)
        Assert.InRange(window.Region.GetBounds(window.CreateGraphics).Width, window.Width, window.Width + 1)
        Dim closed As Boolean
        AddHandler window.FormClosed, Sub() closed = True
        MenuItem(window, "menuExit").PerformClick()
        Assert.True(closed)
        Settings.Forget()
    End Sub
End Class
