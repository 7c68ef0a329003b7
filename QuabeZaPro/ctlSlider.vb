''' <summary>
''' A horizontal slider that stores its value as the handle's position. The handle's Left offset
''' within the usable track (control width minus handle width) maps linearly onto the range from
''' _min to _max. Dragging moves the handle by the pointer's movement from the grab point, and
''' clicks on the track step it or jump it. Both paths read the value back from the new position and
''' raise SliderValue_Changed. Resizing re-applies the last known value, so the handle scales with
''' the new width. The skin picks the black or the default handle and track images.
''' </summary>
Public Class ctlSlider
    ''' <summary>
    ''' Pointer X inside the handle at MouseDown; MouseMove treats e.X - _x as the drag distance in
    ''' pixels.
    ''' </summary>
    Private _x As Integer
    Private _max As Integer = 100
    Private _min As Integer = 0
    Private _smallChange As Integer = 1
    ''' <summary>
    ''' Used by the click handler as a pixel step, not a value step.
    ''' </summary>
    Private _largeChange As Integer = 10
    ''' <summary>
    ''' Updated on every read and write of SliderValue, so the resize handler can restore the
    ''' position.
    ''' </summary>
    Private _curValue As Integer

    Public Event SliderValue_Changed(ByVal value As Integer)

    Private Sub New()
        Call InitializeComponent()
    End Sub
    Sub New(ByVal cSkin As QuabeZa_Pro.frmPalette.Skin, ByVal bgColor As Color, ByVal value As Integer)
        Call InitializeComponent()
        _cSkin = cSkin

        If _cSkin = frmPalette.Skin.Black Then
            pbHandle.Image = My.Resources.bslider_circle
            pnSliderLine.BackgroundImage = My.Resources.bslider
        Else
            pbHandle.Image = My.Resources.slider_circle
            pnSliderLine.BackgroundImage = My.Resources.slider
        End If

        With pnSliderLine
            .Width = Me.Width
            .Height = 3
            .Left = 0
            ' Centers the 3-pixel line; with Height 20 this gives 10 - CInt(1.5) = 10 - 2 = 8.
            .Top = CInt(Me.Height / 2) - CInt(.Height / 2)
        End With

        ' Sets the handle position from value without clamping it to the range.
        SliderValue = value
    End Sub
    Private _cSkin As frmPalette.Skin
    Public Property cSkin As QuabeZa_Pro.frmPalette.Skin
        Get
            Return _cSkin
        End Get
        Set(ByVal value As QuabeZa_Pro.frmPalette.Skin)
            _cSkin = value

            If _cSkin = frmPalette.Skin.Black Then
                pbHandle.Image = My.Resources.bslider_circle
                pnSliderLine.BackgroundImage = My.Resources.bslider
            Else
                pbHandle.Image = My.Resources.slider_circle
                pnSliderLine.BackgroundImage = My.Resources.slider
            End If
        End Set
    End Property
    Public Property SliderValue() As Integer
        Get
            ' The value is read back from the handle position; e.g. width 110, handle 17, Left 46
            ' gives 0 + floor(46 / 93 * 100) = 49.
            _curValue = _min + Math.Floor(pbHandle.Left / (Me.Width - pbHandle.Width) * (_max - _min))
            Return _curValue
        End Get
        Set(ByVal value As Integer)
            _curValue = value
            ' Example: value 50 on a 93-pixel track from 0 to 100 gives Left floor(50 / 100 * 93) = 46.
            pbHandle.Left = Math.Floor((value - _min) / (_max - _min) * (Me.Width - pbHandle.Width))
        End Set
    End Property
    Public Property SliderMaximum() As Integer
        Get
            Return _max
        End Get
        Set(ByVal value As Integer)
            ' The handle does not move when the range changes; only later reads and writes use the
            ' new bounds.
            _max = value
        End Set
    End Property
    Public Property SliderMinimum() As Integer
        Get
            Return _min
        End Get
        Set(ByVal value As Integer)
            _min = value
        End Set
    End Property
    Private Sub pbHandle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbHandle.MouseDown
        _x = e.X
    End Sub

    Private Sub pbHandle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbHandle.MouseUp
        _x = 0
    End Sub

    Private Sub pbHandle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbHandle.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Positions past either end snap to that end.
            If pbHandle.Left + (e.X - _x) < 0 Then
                pbHandle.Left = 0
            ElseIf pbHandle.Left + (e.X - _x) > (Me.Width - pbHandle.Width) Then
                pbHandle.Left = (Me.Width - pbHandle.Width)
            Else
                pbHandle.Left = pbHandle.Left + (e.X - _x)
                pbHandle.Refresh()
            End If
            ' Raised even when the handle was clamped, with the value read from the final
            ' position.
            RaiseEvent SliderValue_Changed(Me.SliderValue)
        End If
    End Sub

    Private Sub slider_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnScrollArea.MouseClick, pnSliderLine.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' With Left 50, a click at X 20 gives 30 > 10, so Left becomes 40; a click at X 55
            ' falls within 10 pixels, so the handle jumps to 55.
            If pbHandle.Left - e.X > _largeChange Then
                pbHandle.Left = pbHandle.Left - _largeChange
            ElseIf e.X - pbHandle.Left > _largeChange Then
                pbHandle.Left = pbHandle.Left + _largeChange
            Else
                pbHandle.Left = e.X
            End If
            ' Keeps a step or jump from carrying the handle past the track's right end.
            If pbHandle.Left > Me.Width - pbHandle.Width Then pbHandle.Left = Me.Width - pbHandle.Width
            RaiseEvent SliderValue_Changed(Me.SliderValue)
        End If
    End Sub

    Private Sub ctlSlider_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Re-applies the stored value so the handle keeps its relative place on the new width.
        Me.SliderValue = _curValue
    End Sub
End Class
