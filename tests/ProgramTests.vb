Imports QuabeZa_Pro

''' <summary>Test helper: clicks the name entry as a user does.</summary>
Public Class ClickableColorAndName
    Inherits ctlColorAndName
    Public Sub New(ByVal c As Color, ByVal n As String)
        MyBase.New(c, n)
    End Sub
    ''' <summary>
    ''' Calls the protected OnClick directly, so the base control's click handling runs as it would
    ''' for a mouse click; the test below relies on this raising NameClicked.
    ''' </summary>
    Public Sub ClickIt()
        OnClick(EventArgs.Empty)
    End Sub
End Class

Public Class ProgramPartsTests
    <Fact>
    Public Sub ColorSamplerShowsItsValueInEachType()
        ' The sampler starts in RGB mode and must hold exactly one Label, since Single throws on
        ' zero or several.
        Dim sampler As New frmColorSampler(frmPalette.Skin.Standard, Color.FromArgb(10, 255, 0), Color.White, Color.Gray, frmPalette.ColorValueType.RGB)
        Dim value As Label = sampler.Controls.OfType(Of Label).Single
        Assert.Equal("RGB (10, 255, 0)", value.Text)
        sampler.ShowValue = frmPalette.ColorValueType.HEX
        Assert.Equal("HEX (0AFF00)", value.Text)
        sampler.ShowValue = frmPalette.ColorValueType.HSB
        ' For (10, 255, 0) green is the maximum, so hue = 60 × (2 + (0 − 10) / 255) ≈ 117.6, which
        ' rounds to 118; saturation and brightness are both 255/255.
        Assert.Equal("HSB (118, 100, 100)", value.Text)
        sampler.ShowValue = frmPalette.ColorValueType.CMYK
        ' Brightness is full, so K = 0; C = 1 − 10/255 ≈ 0.96 gives 96, M = 0 and Y = 100.
        Assert.Equal("CMYK (96, 0, 100, 0)", value.Text)
    End Sub

    <Fact>
    Public Sub CustomLayoutHandsTheEditedValuesBack()
        Dim rows As Integer = 2, cols As Integer = 3, w As Integer = 20, h As Integer = 20, gap As Integer = 1
        Dim result As DialogResult
        ' The locals change after the call, so ShowDialog takes them ByRef; the lambda fills the
        ' first five value boxes and then clicks OK.
        Dialogs.Dismiss(Sub() result = New frmCustomLayout().ShowDialog(frmPalette.Skin.Standard, Color.White, Color.Gray, rows, cols, w, h, gap),
                        Sub(f)
                            Dim boxes = f.Controls.OfType(Of ctlValueBox).ToList
                            ' Assumes the boxes come in the order rows, cols, w, h, gap, as the
                            ' assertion below checks.
                            For i As Integer = 0 To 4
                                boxes(i).Value_Int = 5 + i
                            Next
                            f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                        End Sub)
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal({5, 6, 7, 8, 9}, {rows, cols, w, h, gap})

        ' Closing without OK must return Cancel and leave the ByRef values as they were.
        Dialogs.Dismiss(Sub() result = New frmCustomLayout().ShowDialog(frmPalette.Skin.Black, Color.Black, Color.Gray, rows, cols, w, h, gap))
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal({5, 6, 7, 8, 9}, {rows, cols, w, h, gap})
    End Sub

    <Fact>
    Public Sub ColorAndNameRaisesNameClicked()
        Dim entry As New ClickableColorAndName(Color.Teal, "Teal")
        Dim clicked As String = Nothing
        ' Joining the name with the ARGB value lets one comparison check both event arguments.
        AddHandler entry.NameClicked, Sub(c, n) clicked = n & " " & c.ToArgb
        entry.ClickIt()
        Assert.Equal("Teal " & Color.Teal.ToArgb, clicked)
    End Sub
End Class

Public Class StartTests
    <Fact>
    Public Sub LicenceRefusesRegistrationAndTrial()
        RunAsTheProgram()
        Dim licence As New frmLicense(False)
        Assert.False(licence.isReg)
        Assert.Equal(-1, licence.isTrial)
        Assert.Equal("License.dat  - File Not Found!", licence.Controls("lbTrialNotice").Text)
        Assert.False(licence.SwatchEnabled)
    End Sub

    <Fact>
    Public Sub PaletteWindowOpensBehindTheLicenceWithAGeneratedPalette()
        Dim window As frmPalette = OpenWindow()
        Dim palette As LorvaFen.PaletteControl_new = FormParts.Palette(window)
        Assert.Equal(17, palette.ColorsList.Count)
        ' More than 10 distinct ARGB values among 17 shows the generated palette is not mostly
        ' repeats.
        Assert.True(palette.ColorsList.Cast(Of Color).Select(Function(c) c.ToArgb).Distinct.Count > 10)
        Shut(window)
    End Sub
End Class
