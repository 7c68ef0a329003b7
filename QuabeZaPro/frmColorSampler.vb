''' <summary>
''' A swatch window for a colour dragged out of the palette. It shows the colour and its value in
''' the chosen type, as frmPalette's status line does. Drag the colour to move it; the close button
''' closes it.
''' </summary>
Public Class frmColorSampler
    Inherits Form

    Private _color As Color
    Private _valueType As frmPalette.ColorValueType
    Private _gc As New LorvaFen.LorvaFen
    ''' <summary>
    ''' Holds where the mouse went down inside pnColor; the move handler subtracts it so the same
    ''' point of the swatch stays under the cursor while dragging.
    ''' </summary>
    Private _grip As Point
    Private WithEvents pnColor As New Panel With {.Dock = DockStyle.Fill}
    Private WithEvents lbValue As New Label With {.Dock = DockStyle.Bottom, .Height = 18, .TextAlign = ContentAlignment.MiddleCenter}
    Private WithEvents cmdClose As New Button With {.Size = New Size(14, 14), .FlatStyle = FlatStyle.Flat, .BackgroundImageLayout = ImageLayout.Stretch}

    Public Sub New(ByVal cSkin As frmPalette.Skin, ByVal c As Color, ByVal bgColor As Color, ByVal fColor As Color, ByVal valueType As frmPalette.ColorValueType)
        _color = c
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.Manual
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(140, 100)
        Me.BackColor = bgColor
        Me.ForeColor = fColor
        pnColor.BackColor = c
        cmdClose.FlatAppearance.BorderSize = 0
        cmdClose.BackgroundImage = If(cSkin = frmPalette.Skin.Black, My.Resources.bclose, My.Resources.close)
        ' The close button sits 16 px in from the right edge; with the 140 px client width that
        ' puts it at x 124, leaving 2 px beside the 14 px button.
        cmdClose.Location = New Point(Me.ClientSize.Width - 16, 2)
        ' Added to pnColor rather than the form, so it is drawn over the colour fill that covers
        ' the window.
        pnColor.Controls.Add(cmdClose)
        Me.Controls.AddRange(New Control() {pnColor, lbValue})
        ' Assigned through the property, not the field, so the label text is rendered once at
        ' construction.
        ShowValue = valueType
    End Sub

    ''' <summary>
    ''' The value type on show; setting it renders the value again.
    ''' </summary>
    Public Property ShowValue() As frmPalette.ColorValueType
        Get
            Return _valueType
        End Get
        Set(ByVal value As frmPalette.ColorValueType)
            _valueType = value
            Dim hue, sat, bright As Double
            ' Only RGBtoCMYK's return value reaches the label; these four locals just fill its
            ' argument slots.
            Dim c, m, y, k As Integer
            Select Case value
                Case frmPalette.ColorValueType.HEX
                    lbValue.Text = "HEX (" & _gc.RGBtoHEX(_color.R, _color.G, _color.B) & ")"
                Case frmPalette.ColorValueType.HSB
                    _gc.RGBtoHSB(_color, hue, sat, bright)
                    ' Saturation and brightness are scaled by 100 before rounding, so 0.5 shows as
                    ' 50; hue is only rounded.
                    lbValue.Text = "HSB (" & CInt(hue) & ", " & CInt(sat * 100) & ", " & CInt(bright * 100) & ")"
                Case frmPalette.ColorValueType.CMYK
                    lbValue.Text = "CMYK (" & _gc.RGBtoCMYK(_color.R, _color.G, _color.B, c, m, y, k) & ")"
                ' RGB, and any value outside the other three cases, shows the raw channels.
                Case Else
                    lbValue.Text = "RGB (" & _color.R & ", " & _color.G & ", " & _color.B & ")"
            End Select
        End Set
    End Property

    Private Sub pnColor_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnColor.MouseDown
        _grip = e.Location
    End Sub

    Private Sub pnColor_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnColor.MouseMove
        ' Moves only while the left button is held. With a grip of (30, 20) and the mouse at (35,
        ' 22), the form moves 5 px right and 2 px down, and the panel moves with it.
        If e.Button = MouseButtons.Left Then Me.Location = New Point(Me.Left + e.X - _grip.X, Me.Top + e.Y - _grip.Y)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
