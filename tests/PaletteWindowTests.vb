Imports QuabeZa_Pro

Public Class PaletteWindowTests
    <Fact>
    Public Sub ColourBoxOpensThePickerAndItsColourRegeneratesThePalette()
        Dim window As frmPalette = OpenWindow()
        Dim box As PictureBox = Part(Of PictureBox)(window, "pbCurrentColor")
        Dim before As Integer() = Argbs(Palette(window).ColorsList)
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
        Assert.Equal({"360x100", "140", "1", hex}, shown)
        Assert.Equal(chosen.ToArgb, box.BackColor.ToArgb)
        Assert.Equal(chosen.ToArgb, CType(Palette(window).ColorsList(8), Color).ToArgb)
        Assert.NotEqual(before, Argbs(Palette(window).ColorsList))

        Dialogs.Dismiss(Sub() Raise(box, "OnClick", EventArgs.Empty))
        Assert.Equal(chosen.ToArgb, box.BackColor.ToArgb)
        window.Dispose()
    End Sub
End Class
