Imports LorvaFen

Public Class frmMain

    ' open a new palette form
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click

        ' MdiParent is not set, so the palette opens as its own window rather than inside this MDI
        ' container.
        Dim f As New frmPalette
        f.Show()


    End Sub

    Dim _gc As New LorvaFen.LorvaFen()
    Dim _pLinearRGB, _pCentroidLAB, _pBlobLAB, _pDualBlob As PaletteControl_new
    ' new hashtable with keys of Point (coordinates) of each pixel in color wheel
    ' and value corresponding to specific Color object on pixel

    Private pixelcolored As New Hashtable


    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


    End Sub

    'update of difference measures when one of the color panels changes
    Private Sub pn_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnColor1.BackColorChanged, pnColor2.BackColorChanged

        lbBrightnessDiff.Text = "BrightnessDiff: " & _gc.GetBrightnessDifference(pnColor1.BackColor, pnColor2.BackColor) & " / " & LorvaFen.LorvaFen.BRIGHTNESS_THRESHOLD.ToString
        lbColorDiff.Text = "ColorDiff: " & _gc.GetColorDifference(pnColor1.BackColor, pnColor2.BackColor) & " / " & LorvaFen.LorvaFen.COLORDIFF_THRESHOLD.ToString

        lbLABDistance.Text = "LAB Distance: " & _gc.GetDistanceInLAB(pnColor1.BackColor, pnColor2.BackColor)

    End Sub

    'callout to the color picker control.
    Private Sub LaunchColorPicker(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnBlobLABColor1.Click, pnLinearColor2.Click, pnCentroidColor2.Click, pnCentroidColor1.Click, pnBlobLABColor2.Click, pnLinearColor1.Click, pnColor1.Click, pnColor2.Click, pnBlob2.Click, pnBlob1.Click

        Dim r, g, b As Byte


        'shows the colorpicker window and begins execution order
        If ColorPicker.PickColor(r, g, b) Then
            ' Setting pnColor1 or pnColor2 here raises BackColorChanged, which refreshes the
            ' difference labels.
            sender.backColor = Color.FromArgb(r, g, b)

        End If

    End Sub

#Region "Palette Generation Functions here"


    'generate colors function for BlobLAB
    Private Sub BlobLAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlobLAB.Click

        'generate pictureBox paint necessaries
        If _pBlobLAB Is Nothing Then
            ' The palette control is created once on the first click, and later clicks reuse it.
            _pBlobLAB = New PaletteControl_new
            With _pBlobLAB
                .Location = New Point(0, 0)
                .SetPaletteStyle(PaletteControl_new.pStyle.MxN, 1, 5, 30, 30, 0)
                .Dock = DockStyle.Fill
                .Show()
            End With
            pnBlobLAB.Controls.Add(_pBlobLAB)
        End If

        ' All three generators read the same trackL and trackC, and the values are set before each
        ' generate call.
        _pBlobLAB.dL = trackL.Value
        _pBlobLAB.dC = trackC.Value

        Me._pBlobLAB.GenerateColors_2BlobsIntersecting(pnBlobLABColor1.BackColor, pnBlobLABColor2.BackColor)

    End Sub

    'generate colors function for LinearRGB
    Private Sub LinearRGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearRGB.Click

        'generate pictureBox paint necessaries
        If _pLinearRGB Is Nothing Then
            _pLinearRGB = New PaletteControl_new
            With _pLinearRGB
                .Location = New Point(0, 0)
                .SetPaletteStyle(PaletteControl_new.pStyle.MxN, 1, 5, 30, 30, 0)
                .Dock = DockStyle.Fill
                .Show()
            End With
            pnLinearRGB.Controls.Add(_pLinearRGB)
        End If

        _pLinearRGB.dL = trackL.Value
        _pLinearRGB.dC = trackC.Value
        Me._pLinearRGB.GenerateColors_LinearInBetweenRGB(pnLinearColor1.BackColor, pnLinearColor2.BackColor, 5)

    End Sub

    'generate colors function for CentroidLAB
    Private Sub CentroidLAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CentroidLAB.Click

        'generate pictureBox paint necessaries
        If _pCentroidLAB Is Nothing Then
            _pCentroidLAB = New PaletteControl_new
            With _pCentroidLAB
                .Location = New Point(0, 0)
                .SetPaletteStyle(PaletteControl_new.pStyle.MxN, 1, 5, 30, 30, 0)
                .Dock = DockStyle.Fill
                .Show()
            End With
            pnCentroidLAB.Controls.Add(_pCentroidLAB)
        End If

        _pCentroidLAB.dL = trackL.Value
        _pCentroidLAB.dC = trackC.Value

        'create list of input Colors in "BGRcolors"


        Dim BGRcolors As ArrayList = New ArrayList()
        ' All six start panels feed the centroid, including those used by the LinearRGB and
        ' BlobLAB rows.
        BGRcolors.Add(Me.pnLinearColor1.BackColor)
        BGRcolors.Add(Me.pnLinearColor2.BackColor)
        BGRcolors.Add(Me.pnBlobLABColor2.BackColor)
        BGRcolors.Add(Me.pnBlobLABColor1.BackColor)
        BGRcolors.Add(Me.pnCentroidColor1.BackColor)
        BGRcolors.Add(Me.pnCentroidColor2.BackColor)

        Me._pCentroidLAB.GenerateColors_NewLABCentroid(BGRcolors)

    End Sub


    'generate colors function for DualBlob 
    Private Sub cmdDualBlob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDualBlob.Click
        'generate pictureBox paint necessaries
        If _pDualBlob Is Nothing Then
            _pDualBlob = New PaletteControl_new
            With _pDualBlob
                .Location = New Point(0, 0)
                .SetPaletteStyle(PaletteControl_new.pStyle.MxN, 1, 5, 30, 30, 0)
                .Dock = DockStyle.Fill
                .Show()
            End With
            pnDualBlob.Controls.Add(_pDualBlob)
        End If

    End Sub

    Private Sub GetNewColors_scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackBlob1C.Scroll, trackBlob1L.Scroll, trackBlob2C.Scroll, trackBlob2L.Scroll

        ' Scrolling does nothing until cmdDualBlob has created the control. The DualBlob palette
        ' first appears on a scroll, not on the button click.
        If _pDualBlob Is Nothing Then Exit Sub

        _pDualBlob.GenerateColors_DualBlob(pnBlob1.BackColor, pnBlob2.BackColor, trackBlob1C.Value, trackBlob1L.Value, trackBlob2C.Value, trackBlob2L.Value)

    End Sub

#End Region

#Region "Save / Open / New functions here"

    'handle reading/writing of files
    Private Sub menuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSaveAs.Click
        Dim saveFileDialog As New SaveFileDialog()
        With saveFileDialog
            .Title = "Save Palette As... "
            .InitialDirectory = Application.StartupPath
            .OverwritePrompt = True
            ' SaveFileDialog appends .pal when the user types a name without an extension.
            .DefaultExt = "pal"
            .Filter = "QuabeZa 3.0 (*.pal)|*.pal|QuabeZa (*.pal)|*pal|Adobe ACO (*.aco)|*.aco|Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|GIF (*.gif)|*.gif|PNG (*.png)|*.png|TIFF (*.tiff)|*.tiff"

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                If .FileName = "" Then

                Else


                End If
            End If
        End With
    End Sub


    Private Sub cmdLabWheel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLabWheel.Click
        ' Without clearing, a second click would find every earlier pixel already present, so
        ' Contains would skip it and nothing would be recomputed.
        pixelcolored.Clear()
        Dim cRGB As Color
        Dim i As Double
        Dim a As Double
        Dim b As Double
        Dim item As Point
        Dim g As Graphics = Me.pnLabWheel.CreateGraphics

        For i = 0 To 10

            ' The a and b values run from -100 to 100 and are shifted by 100 to get pixel
            ' coordinates from 0 to 200 inside pnLabWheel.
            For a = -100 To 100 Step 1
                For b = -100 To 100 Step 1
                    ' Lightness runs from 100 down to 0 in steps of 10, so the first lightness
                    ' that converts claims a pixel and darker levels skip it. Each pixel therefore
                    ' shows the lightest convertible color for its a,b pair. For example, i=3
                    ' gives L=70, and a=-100 maps to x=0.
                    If pixelcolored.Contains(New Point(a + 100, b + 100)) = True Then
                    Else
                        ' A pixel is cached only when CIEtoRGB returns True. A pair that never
                        ' converts at any lightness stays undrawn and shows pnLabWheel's white
                        ' background.
                        If _gc.CIEtoRGB(100 - i * 10, a, b, cRGB) = True Then
                            pixelcolored.Add(New Point(a + 100, b + 100), cRGB)
                        End If
                    End If
                Next
            Next
        Next

        For Each item In pixelcolored.Keys
            Using p As New Pen(CType(pixelcolored(item), Color))
                g.DrawRectangle(p, New Rectangle(item, New Size(1, 1)))
            End Using
        Next
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Drawing done through CreateGraphics is lost when the panel repaints, so the panel's Paint
    ''' redraws the cached wheel from pixelcolored.
    ''' </summary>
    Private Sub pnLabWheel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnLabWheel.Paint
        Dim g As Graphics = e.Graphics
        Dim item As Point

        For Each item In pixelcolored.Keys
            Using p As New Pen(CType(pixelcolored(item), Color))
                g.DrawRectangle(p, New Rectangle(item, New Size(1, 1)))
            End Using
        Next

    End Sub

    Private Sub menuLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuLicense.Click

    End Sub


#End Region

End Class
