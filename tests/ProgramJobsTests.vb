Imports QuabeZa_Pro

''' <summary>
''' Checks how the command line and saved settings shape the palette window when it starts.
''' </summary>
Public Class CommandLineAndSettingsTests
    <Fact>
    Public Sub CommandLineSetsTheStartColourOrOpensAPalette()
        ' Three numeric arguments set the start colour; a single palette file argument loads that
        ' palette.
        Try
            CommandLine("unused", "10", "20", "30")
            Dim window As frmPalette = OpenWindow()
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb, Palette(window).StartColor.ToArgb)
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb, Part(Of PictureBox)(window, "pbCurrentColor").BackColor.ToArgb)
            Shut(window)

            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "quabeza-cmdline.pal")
            Dim saved As New LorvaFen.PaletteControl_new
            saved.SetPaletteStyle(LorvaFen.PaletteControl_new.pStyle.patch4)
            saved.StartColor = Color.Teal
            ' A 4-patch palette with a teal start colour is saved in the v3 format; the window
            ' opened with its path must show the same colours and report the load.
            saved.gcFileIO.SaveAs(saved, file, LorvaFen.PaletteControl_new.FileIOFormat.QUABEZA_3_PAL)
            CommandLine("unused", file)
            window = OpenWindow()
            Assert.Equal(Argbs(saved.ColorsList), Argbs(Palette(window).ColorsList))
            Assert.Equal("Palette loaded.", Part(Of TextBox)(window, "tbStatus").Text)
            Shut(window)
        Finally
            ' Runs even on failure, leaving a command line that is neither three numbers nor a
            ' palette path.
            CommandLine("unused", "by", "the", "palette", "window")
        End Try
    End Sub

    <Fact>
    Public Sub SettingsAreKeptInConfIniAndTheColourInColorTxt()
        ' Settings are cleared before and after, so this test starts from the defaults and leaves
        ' them in place.
        Settings.Forget()
        Try
            Dim window As frmPalette = OpenWindow()
            MenuItem(window, "menuSlim").PerformClick()
            MenuItem(window, "menuShowHSB").PerformClick()
            MenuItem(window, "menuAlwaysOnTop").PerformClick()
            MenuItem(window, "menuAutoHide").PerformClick()
            MenuItem(window, "menuTheme").Visible = True
            MenuItem(window, "menuTheme_Black").PerformClick()
            Click(Palette(window), Centre(Palette(window), 7))
            Dim c As Color = CType(Palette(window).ColorsList(7), Color)
            ' Closing the window writes the selected colour, cell 7, to the colour file as "#"
            ' plus its hex, and creates the config file.
            window.Close()
            Assert.Equal("#" & New LorvaFen.LorvaFen().RGBtoHEX(c.R, c.G, c.B), IO.File.ReadAllText(ColourFile))
            Assert.True(IO.File.Exists(ConfFile))

            ' On reopening, the layout, display format and theme come back, while always-on-top
            ' and auto-hide come back unset; the black theme gives a back colour of 51, 51, 51.
            window = OpenWindow()
            Assert.Equal({17, 5, 17, 17, 1}, {Palette(window).Rows, Palette(window).Cols, Palette(window).cWidth, Palette(window).cHeight, Palette(window).cGap})
            Assert.True(MenuItem(window, "menuShowHSB").Checked)
            Assert.False(MenuItem(window, "menuShowRGB").Checked)
            Assert.False(window.TopMost)
            Assert.False(MenuItem(window, "menuAutoHide").Checked)
            Assert.True(MenuItem(window, "menuTheme_Black").Checked)
            Assert.Equal(Color.FromArgb(51, 51, 51).ToArgb, window.BackColor.ToArgb)
            Shut(window)
        Finally
            Settings.Forget()
        End Try
    End Sub
End Class

''' <summary>
''' Checks the About, licence, manual and update menu items.
''' </summary>
Public Class InfoMenuTests
    <Fact>
    Public Sub AboutLicenceGettingStartedAndUpdates()
        Dim window As frmPalette = OpenWindow()
        Dim shown = Dialogs.Dismiss(Sub() MenuItem(window, "menuAbout").PerformClick())
        ' About shows one dialog, titled with the version.
        Assert.Equal({"About QuabeZa 3.0"}, shown)

        Dim messages As New List(Of String)
        Dim licence As frmLicense = Nothing
        Dialogs.Dismiss(Sub() MenuItem(window, "menuLicense").PerformClick(),
                        Sub(f)
                            If TypeOf f Is frmLicense Then
                                licence = CType(f, frmLicense)
                                Part(Of Button)(f, "cmdRegister").PerformClick()
                                Part(Of TextBox)(f, "tbUserName").Text = "Jane"
                                Part(Of TextBox)(f, "tbSerialNum").Text = "ABCDEFGHIJKL"
                                f.BeginInvoke(Sub()
                                                  Part(Of Button)(f, "cmdOK").PerformClick()
                                                  f.Hide()
                                              End Sub)
                            Else
                                messages.Add(MessageText(f))
                                f.Close()
                            End If
                        End Sub)
        Assert.NotNull(licence)
        ' The invalid serial leaves the licence unregistered and produces one message.
        Assert.False(licence.isReg)
        licence.Dispose()
        Assert.StartsWith("Registration Details entered are invalid.", messages.Single)

        Dim status As TextBox = Part(Of TextBox)(window, "tbStatus")
        MenuItem(window, "menuGettingStarted").PerformClick()
        ' Without the manual file and without a connection, both items report in the status box.
        Assert.Equal("gP3.0_User_Manual.pdf file not found.", status.Text)
        MenuItem(window, "menuCheckForUpdates").PerformClick()
        Assert.Equal("Unable to connect.", status.Text)
        Shut(window)
    End Sub

    ''' <summary>
    ''' Double-clicking a cell in a static palette opens a new, non-static palette window whose
    ''' start colour is that cell's colour.
    ''' </summary>
    <Fact>
    Public Sub DoubleClickingAStaticPaletteOpensItInANewWindow()
        Dim shownPalette As New LorvaFen.PaletteControl_new With {.StaticPalette = True}
        RunAsTheProgram()
        Dim window As New frmPalette(shownPalette)
        window.Show()
        Settle()
        Dim c As Color = CType(shownPalette.ColorsList(3), Color)
        Dim at As Point = Centre(shownPalette, 3)
        Raise(shownPalette, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, at.X, at.Y, 0))
        ' The new window is the open palette window that is not the first one.
        Dim opened As frmPalette = Application.OpenForms.OfType(Of frmPalette).Single(Function(f) f IsNot window)
        Assert.Equal(c.ToArgb, Palette(opened).StartColor.ToArgb)
        Assert.False(Palette(opened).StaticPalette)
        Shut(opened)
        Shut(window)
    End Sub
End Class

''' <summary>
''' Runs the test bench form's generators and colour difference readouts.
''' </summary>
Public Class TestBenchTests
    <Fact>
    Public Sub GeneratorsDifferencesAndLabWheel()
        Dim bench As New frmMain
        bench.Show()
        Settle()
        Part(Of Button)(bench, "LinearRGB").PerformClick()
        Dim linear = Part(Of Panel)(bench, "pnLinearRGB").Controls.OfType(Of LorvaFen.PaletteControl_new).Single
        ' The linear RGB generator must match the library's five-step ramp from red to green 192.
        Assert.Equal(Argbs(New LorvaFen.LorvaFen().GetLinearDistributionOf2ColorsInRGB(Color.Red, Color.FromArgb(0, 192, 0), 5)), Argbs(linear.ColorsList))
        For Each name In {"CentroidLAB", "BlobLAB"}
            Part(Of Button)(bench, name).PerformClick()
            Dim generated = Part(Of Panel)(bench, "pn" & name).Controls.OfType(Of LorvaFen.PaletteControl_new).Single
            Assert.Equal(5, generated.ColorsList.Count)
        Next
        Part(Of Button)(bench, "cmdDualBlob").PerformClick()
        Dim dual = Part(Of Panel)(bench, "pnDualBlob").Controls.OfType(Of LorvaFen.PaletteControl_new).Single
        Part(Of Panel)(bench, "pnBlob1").BackColor = Color.Navy
        Part(Of Panel)(bench, "pnBlob2").BackColor = Color.Navy
        ' With both blob colours navy, the scroll event regenerates the dual palette, and every
        ' colour is navy.
        Raise(Part(Of TrackBar)(bench, "trackBlob1C"), "OnScroll", EventArgs.Empty)
        Assert.All(dual.ColorsList.Cast(Of Color), Sub(c) Assert.Equal(Color.Navy.ToArgb, c.ToArgb))

        Part(Of Panel)(bench, "pnColor1").BackColor = Color.White
        Part(Of Panel)(bench, "pnColor2").BackColor = Color.Black
        ' White against black gives the largest readings: a brightness difference of 255 and a
        ' colour difference of 255 × 3 = 765, shown beside 125 and 500, and a LAB distance of 100.
        Assert.Equal("BrightnessDiff: 255 / 125", Part(Of Label)(bench, "lbBrightnessDiff").Text)
        Assert.Equal("ColorDiff: 765 / 500", Part(Of Label)(bench, "lbColorDiff").Text)
        Assert.StartsWith("LAB Distance: 100.0000", Part(Of Label)(bench, "lbLABDistance").Text)

        Part(Of Button)(bench, "cmdLabWheel").PerformClick()
        ' The wheel's colours are kept in a private table keyed by pixel point; (100, 100) is
        ' white, and the panel's drawn pixel at (150, 100) must match its entry.
        Dim wheel As Hashtable = CType(GetType(frmMain).GetField("pixelcolored", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(bench), Hashtable)
        Assert.Equal(Color.White.ToArgb, CType(wheel(New Point(100, 100)), Color).ToArgb)
        Dim panel As Panel = Part(Of Panel)(bench, "pnLabWheel")
        Using shot As New Bitmap(panel.Width, panel.Height)
            panel.DrawToBitmap(shot, New Rectangle(Point.Empty, panel.Size))
            Assert.Equal(CType(wheel(New Point(150, 100)), Color).ToArgb, shot.GetPixel(150, 100).ToArgb)
        End Using
        Shut(bench)
    End Sub
End Class
