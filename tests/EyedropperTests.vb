Imports QuabeZa_Pro

Public Class EyedropperTests
    <Fact>
    Public Sub EyedropperPicksAColourFromTheScreen()
        Dim target As New Form With {.BackColor = Color.FromArgb(200, 40, 90), .FormBorderStyle = FormBorderStyle.None,
                                     .StartPosition = FormStartPosition.Manual, .Location = New Point(10, 10), .Size = New Size(100, 100)}
        target.Show()
        Dim window As frmPalette = OpenWindow()
        Dim clicker = Threading.Tasks.Task.Run(Sub()
                                                   Threading.Thread.Sleep(1000)
                                                   Process.Start("xdotool", "mousemove 60 60 click 1").WaitForExit()
                                               End Sub)
        Part(Of Button)(window, "cmdEyeDropper").PerformClick()
        clicker.Wait()
        Assert.Equal(target.BackColor.ToArgb, Part(Of PictureBox)(window, "pbCurrentColor").BackColor.ToArgb)
        Dim palette = FormParts.Palette(window)
        Assert.Equal(target.BackColor.ToArgb, palette.StartColor.ToArgb)
        Assert.Equal(target.BackColor.ToArgb, CType(palette.ColorsList(palette.StartIndex), Color).ToArgb)
        Shut(window)
        target.Dispose()
    End Sub
End Class
