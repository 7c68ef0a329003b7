Imports LorvaFen

Public Class ConversionTests
    Private ReadOnly gc As New LorvaFen.LorvaFen

    <Fact>
    Public Sub ConvertsBetweenRgbAndEachFormat()
        Dim L, a, b As Double
        gc.RGBtoCIE(Color.White, L, a, b)
        Assert.Equal(100, L, 1)
        Dim back As Color
        gc.RGBtoCIE(Color.FromArgb(200, 30, 90), L, a, b)
        Assert.True(gc.CIEtoRGB(L, a, b, back))
        Assert.Equal(Color.FromArgb(200, 30, 90).ToArgb, back.ToArgb)

        Dim c, m, y, k As Integer
        Assert.Equal("0, 100, 100, 0", gc.RGBtoCMYK(255, 0, 0, c, m, y, k))
        Dim r, g, bl As Byte
        gc.CMYKtoRGB(0, 100, 100, 0, r, g, bl)
        Assert.Equal({255, 0, 0}, {CInt(r), CInt(g), CInt(bl)})

        Assert.Equal("0AFF00", gc.RGBtoHEX(10, 255, 0))
        gc.HEXtoRGB("1A0Cff", r, g, bl)
        Assert.Equal({26, 12, 255}, {CInt(r), CInt(g), CInt(bl)})

        Dim h, s, v As Double
        gc.RGBtoHSB(Color.FromArgb(255, 0, 128), h, s, v)
        Assert.Equal(329.9, h, 1)
        gc.HSBtoRGB(90, 1, 1, r, g, bl)
        Assert.Equal({128, 255, 0}, {CInt(r), CInt(g), CInt(bl)})

        Dim ri, gi, bi As Integer
        gc.RGBtoHSL(Color.FromArgb(0, 0, 255), h, s, L)
        Assert.Equal({240.0, 1.0, 0.5}, {h, s, L})
        gc.RGBtoHSL(Color.White, h, s, L)
        Assert.Equal({0.0, 0.0, 1.0}, {h, s, L})
        gc.HSLtoRGB(0, 1, 0.5, ri, gi, bi)
        Assert.Equal({255, 0, 0}, {ri, gi, bi})

        Dim names As Hashtable = New FileIO().htColors
        Assert.Equal("Gold", gc.RGBtoColorName(names, 255, 215, 0))
        Assert.True(gc.ColorNameToRGB(names, "Teal", r, g, bl))
        Assert.Equal({0, 128, 128}, {CInt(r), CInt(g), CInt(bl)})
    End Sub

    <Fact>
    Public Sub RejectsInputOutsideItsRange()
        Dim r As Byte = 1, g As Byte = 2, b As Byte = 3
        gc.HEXtoRGB("FFF", r, g, b)
        Assert.Equal({1, 2, 3}, {CInt(r), CInt(g), CInt(b)})
        Dim c As Color = Color.Pink
        Assert.False(gc.CIEtoRGB(50, 200, -200, c))
        Assert.Equal(Color.Pink, c)
        Assert.False(gc.ColorNameToRGB(New FileIO().htColors, "NoSuchColour", r, g, b))
        Assert.Equal("N/A", gc.RGBtoColorName(New FileIO().htColors, 1, 2, 3))
        Assert.ThrowsAny(Of Exception)(Sub() gc.HSBtoRGB(360, 1, 1, r, g, b))
    End Sub

    <Fact>
    Public Sub MeasuresDifferences()
        Assert.Equal(255, gc.GetBrightnessDifference(Color.White, Color.Black))
        Assert.Equal(765, gc.GetColorDifference(Color.Black, Color.White))
        Assert.Equal(0, gc.GetDistanceInLAB(Color.Teal, Color.Teal))
        Dim L1, a1, b1, L2, a2, b2 As Double
        gc.RGBtoCIE(Color.Red, L1, a1, b1)
        gc.RGBtoCIE(Color.Blue, L2, a2, b2)
        Assert.Equal(Math.Sqrt((L1 - L2) ^ 2 + (a1 - a2) ^ 2 + (b1 - b2) ^ 2), gc.GetDistanceInLAB(Color.Red, Color.Blue), 6)
    End Sub
End Class

Public Class GeneratorTests
    Private ReadOnly gc As New LorvaFen.LorvaFen

    Private Function Cells(ByVal n As Integer) As CellList
        Dim list As New CellList
        For i As Integer = 0 To n - 1
            list.Add(i.ToString, New Cell(Color.Black, New Rectangle(i, 0, 1, 1), i))
        Next
        Return list
    End Function

    Private Function Distance(ByVal c1 As Color, ByVal c2 As Color) As Double
        Dim L1, a1, b1, L2, a2, b2 As Double
        gc.RGBtoCIE(c1, L1, a1, b1)
        gc.RGBtoCIE(c2, L2, a2, b2)
        Return Math.Sqrt((L1 - L2) ^ 2 + (a1 - a2) ^ 2 + (b1 - b2) ^ 2)
    End Function

    <Fact>
    Public Sub CylinderKeepsLockedCellsAndStaysNearTheColour()
        Dim list As CellList = Cells(16)
        list.GetCell(0).isLocked = True
        gc.GenerateColor(Color.SteelBlue, 10, 10, list, 0, 0)
        Assert.Equal(Color.Black, list.GetCell(0).cColor)
        For i As Integer = 1 To 15
            Assert.True(Distance(list.GetCell(i).cColor, Color.SteelBlue) < 150)
            Assert.NotEqual(Color.Black.ToArgb, list.GetCell(i).cColor.ToArgb)
        Next
        For Each c As Cell In list.Values
            c.isLocked = True
        Next
        Assert.True(Threading.Tasks.Task.Run(Sub() gc.GenerateColor(Color.SteelBlue, 10, 10, list, 0, 0)).Wait(10000), "all cells locked")
    End Sub

    <Fact>
    Public Sub SaturatedVariantKeepsSaturationInRange()
        Dim list As CellList = Cells(16)
        gc.GenerateColor(Color.Orange, 10, 10, list, 0, 0, 0.7, 1.0)
        Dim h, s, v As Double
        For Each c As Cell In list.Values
            gc.RGBtoHSB(c.cColor, h, s, v)
            Assert.InRange(s, 0.7, 1.0)
        Next
    End Sub

    <Fact>
    Public Sub TwoColourGeneratorsLieBetweenTheirColours()
        Dim duo As ArrayList = Nothing
        Dim many = Threading.Tasks.Task.Run(Sub()
                                                For i As Integer = 1 To 100
                                                    duo = gc.GenerateColor(Color.Red, Color.Blue, 5, 5, 10)
                                                Next
                                            End Sub)
        Assert.True(many.Wait(60000), "the duo-colour generator must not search forever")
        Assert.Equal(10, duo.Count)
        Dim list As CellList = Cells(8)
        gc.GenerateColor_WeightedCentroid(New ArrayList From {Color.Red, Color.Yellow}, 10, 10, list, 0, 0)
        For Each c As Cell In list.Values
            Assert.True(Distance(c.cColor, Color.Orange) < 100)
        Next
        list = Cells(8)
        gc.GenerateColor_1ParamBlobIntersection(Color.Gray, 20, 20, Color.Silver, 20, 20, list, 0, 0)
        For Each c As Cell In list.Values
            Assert.NotEqual(Color.Black.ToArgb, c.cColor.ToArgb)
        Next
        Dim blob As ArrayList = gc.GenerateColor_DualBlob(Color.Red, Color.Blue, 5, 5, 5, 5, 6)
        Assert.Equal(6, blob.Count)
        Assert.All(gc.GenerateColor_DualBlob(Color.Red, Color.Red, 5, 5, 5, 5, 3).Cast(Of Color), Sub(c) Assert.Equal(Color.Red, c))
        Dim linear As ArrayList = gc.GetLinearDistributionOf2ColorsInRGB(Color.Black, Color.White, 4)
        Assert.Equal({51, 102, 153, 204}, linear.Cast(Of Color).Select(Function(c) CInt(c.R)).ToArray)
        Assert.Null(gc.GetLinearDistributionOf2ColorsInRGB(Color.Black, Color.White, 0))
    End Sub

    <Fact>
    Public Sub Pic2ColorFindsTheColoursOfABitmap()
        Dim bm As New Bitmap(8, 8)
        For x As Integer = 0 To 7
            For y As Integer = 0 To 7
                bm.SetPixel(x, y, If(x < 4, Color.FromArgb(255, 0, 0), Color.FromArgb(0, 0, 255)))
            Next
        Next
        Dim found As ArrayList = New Pic2Color().BitmapToRGBIntegerArray(bm, 8)
        Assert.True(found.Count <= 8)
        Dim packed = found.Cast(Of Integer()).Select(Function(c) c(0) << 16 Or c(1) << 8 Or c(2)).ToList
        Assert.Contains(&HFC0000, packed)
        Assert.Contains(&HFC, packed)

        Using photo As New Bitmap(3000, 3000)
            Graphics.FromImage(photo).Clear(Color.White)
            Assert.Contains(New Integer() {252, 252, 252, 0}, New Pic2Color().BitmapToRGBIntegerArray(photo, 8).Cast(Of Integer()))
        End Using
    End Sub
End Class
