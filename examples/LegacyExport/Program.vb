''' <summary>
''' Hosts the legacy PaletteControl for a colour and writes its exports into a folder.
''' Usage: LegacyExport.exe COLOUR FOLDER, where COLOUR is a name or #RRGGBB.
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        Dim folder As String = args(1)
        IO.Directory.CreateDirectory(folder)
        Dim palette As New PaletteControl(PaletteStyle.Patch16, ColorTranslator.FromHtml(args(0)))
        Dim host As New Form With {.Text = "LegacyExport", .ClientSize = palette.Size}
        host.Controls.Add(palette)
        host.Show()
        palette.saveToFile(IO.Path.Combine(folder, "palette.pal"))
        palette.toACO(IO.Path.Combine(folder, "palette.aco"))
        palette.toRhino3Palette(IO.Path.Combine(folder, "palette.rhino.txt"), "palette")
        palette.toSWPalette(IO.Path.Combine(folder, "palette.sldcolorswatch"), "palette")
        palette.saveAsImage(IO.Path.Combine(folder, "palette.png"), Imaging.ImageFormat.Png)
        Console.WriteLine("Wrote the exports to " & folder)
    End Sub
End Module
