''' <summary>
''' Lets the user pick a color in several ways: HSB, RGB, CMYK and hex value boxes, a hue/saturation
''' map with a brightness strip, a sorted list of named colors, palette files from a folder, colors
''' extracted from an image, or a random color. Each of these routes writes its color into
''' pnSelectedColor.BackColor. That panel's BackColorChanged handler converts the color into every
''' value box and redraws both patches. _ignoreEvent keeps that handler and the value-box handlers
''' from triggering each other. Callers build the form with the public constructor and then call the
''' shadowed ShowDialog, which applies a skin and returns either the chosen color on OK or the color
''' it was given. _hh, _ss and _vv hold the current hue in degrees and saturation and brightness as
''' 0–100 percents; the drawing code and the mouse handlers all read and write them.
''' </summary>
Public Class frmColorPicker
    ''' <summary>
    ''' Supplies every color-model conversion this form uses: HSBtoRGB, RGBtoHSB, RGBtoCMYK,
    ''' CMYKtoRGB, RGBtoHEX and HEXtoRGB.
    ''' </summary>
    Private _gc As New LorvaFen.LorvaFen
    Private _bgColor As Color = Color.FromArgb(238, 238, 238)
    Private _fColor As Color = Color.FromArgb(120, 120, 120)
    ''' <summary>
    ''' ShowDialog returns this value when the dialog ends with OK; cmdOK_Click fills it from
    ''' pnSelectedColor just before closing.
    ''' </summary>
    Private _StartColor As Color = Color.BurlyWood
    ''' <summary>
    ''' Hue in degrees; saturation and brightness below are percents, and each is divided by 100
    ''' before it is passed to HSBtoRGB.
    ''' </summary>
    Private _hh As Single = 200
    Private _ss As Single = 50
    ''' <summary>
    ''' Also serves as the index into _HSMaps, so it must stay within 0 to 100.
    ''' </summary>
    Private _vv As Single = 100
    ''' <summary>
    ''' Set while one handler is writing the value boxes or pnSelectedColor, so that the change
    ''' events this raises return at once instead of recomputing.
    ''' </summary>
    Private _ignoreEvent As Boolean = False
    ''' <summary>
    ''' Pointer position at mouse-down, in the clicked control's own coordinates, used to turn later
    ''' moves into a form offset.
    ''' </summary>
    Private _x, _y As Integer
    ''' <summary>
    ''' The four tab buttons; tab_Click walks this array to reset their Tags and set their on/off
    ''' images.
    ''' </summary>
    Private _controlTab() As Control
    ''' <summary>
    ''' Each of these groups is shown only while its tab button's Tag is 1.
    ''' </summary>
    Private _controlValue() As Control
    Private _controlName() As Control
    Private _controlPalette() As Control
    Private _controlPicture() As Control
    Private _imgClose As Image
    Private _imgCloseDown As Image
    Private _imgTabOn, _imgTabOff As Image
    ''' <summary>
    ''' VB sizes arrays by upper bound, so this holds indices 0 to 101; LoadHSMaps fills 0 to 100,
    ''' one map per whole brightness percent.
    ''' </summary>
    Private _HSMaps(101) As Bitmap
    ''' <summary>
    ''' Their change events are attached with AddHandler in the constructor rather than through
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents vBoxH As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "H:", "°", 300, 0, 359)
    Private WithEvents vBoxS As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "S:", "%", 100, 0, 100)
    Private WithEvents vBoxV As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "B:", "%", 100, 0, 100)
    Private WithEvents vBoxR As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "R:", "", 100, 0, 255)
    Private WithEvents vBoxG As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "G:", "", 100, 0, 255)
    Private WithEvents vBoxB As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "B:", "", 100, 0, 255)
    Private WithEvents vBoxC As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "C:", "%", 100, 0, 100)
    Private WithEvents vBoxM As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "M:", "%", 100, 0, 100)
    Private WithEvents vBoxY As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "Y:", "%", 100, 0, 100)
    Private WithEvents vBoxK As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "K:", "%", 100, 0, 100)
    Private WithEvents vBoxHEX As New ctlValueBox(Color.White, Color.FromArgb(120, 120, 120), "#", "FFFFFF")
    Private _img As Bitmap
    Private _p2c As New LorvaFen.Pic2Color
    ''' <summary>
    ''' Filled by BitmapToRGBIntegerArray; each item is read as (0), (1), (2) to get the red, green
    ''' and blue of one extracted color.
    ''' </summary>
    Private _RGBsList As New ArrayList
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on _paletteExtracted_NewCellSelected follows
    ''' whichever instance cmdBrowse_Click assigns here.
    ''' </summary>
    Private WithEvents _paletteExtracted As LorvaFen.PaletteControl_new

#Region " Initialization "

    ''' <summary>
    ''' Private, so any instance has to come through the Hashtable overload and get its setup.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Every key of ColorNames_HashTable must be a String and every value a Color, or the CType in
    ''' the name loop throws. The steps run in order: group arrays, colors, HS maps, then drawing,
    ''' since DrawHScolorPatch indexes _HSMaps.
    ''' </summary>
    Public Sub New(ByVal ColorNames_HashTable As Hashtable)
        Me.New()
        ' The picture tab button is hidden, but its controls remain in _controlPicture and
        ' tab_Click still toggles them.
        cmdFromPicture.Visible = False
        Me._controlTab = New Control() {Me.cmdFromValue, Me.cmdFromName, Me.cmdFromPalette, Me.cmdFromPicture}
        Me._controlValue = New Control() {Me.flowHSB, Me.flowRGB, Me.flowCMYK, Me.flowHEX, Me.pnHS, Me.pnB}
        Me._controlName = New Control() {Me.flowNamelist, Me.pnFromName}
        Me._controlPalette = New Control() {Me.cmdBrowseDir, Me.pnFromPalette, Me.tbDirectory, Me.lbSelectAColor_Palette, Me.pnPreviewPalette}
        Me._controlPicture = New Control() {Me.tbImagePath, Me.cmdBrowse, Me.lbSelectAColor, Me.pbPreview, Me.pnExtractedColors}
        Me.BackColor = Me._bgColor
        Me.pnMain.BackColor = Color.White
        Me.tbImagePath.BackColor = Color.White
        Me.lbSelectAColor.BackColor = Color.White
        Me.lbSelectAColor_Palette.BackColor = Color.White
        Me.pbPreview.BackColor = Color.White
        Me.pnPreviewPalette.BackColor = Color.White
        Me.pnExtractedColors.BackColor = Color.White
        Me.pnOldNewColors.BackColor = Color.FromArgb(120, 120, 120)
        ' Must run before the first DrawHScolorPatch, which reads _HSMaps by brightness index.
        Me.LoadHSMaps()
        Me.DrawHScolorPatch()
        modGUI.ClipRoundCorners(Me, 0, 0, Me.Width, Me.Height, 9)

        Me.cmdOK.BackColor = Me._bgColor
        Me.pnTabs.BackColor = Me._bgColor
        Me.pnTab_l.BackColor = Me._bgColor
        Me.pnTab_r.BackColor = Me._bgColor

        Me.cmdFromValue.ForeColor = Me._fColor
        Me.cmdFromName.ForeColor = Me._fColor
        Me.cmdFromPalette.ForeColor = Me._fColor
        Me.cmdFromPicture.ForeColor = Me._fColor

        ' pnHS.Tag already holds the index set by the earlier call, so this call returns at its
        ' Tag check.
        Me.DrawHScolorPatch()
        Me.DrawBcolorPatch()

        ' Load new color name list
        Dim tmpNamelist As New ArrayList()
        For Each cname As String In ColorNames_HashTable.Keys
            tmpNamelist.Add(cname)
        Next
        ' Sorting the copied keys puts the name list in alphabetical order instead of hashtable
        ' order.
        tmpNamelist.Sort()

        For Each cname As String In tmpNamelist
            Dim c_ As Color = CType(ColorNames_HashTable.Item(cname), Color)
            Dim ctl As New ctlColorAndName(c_, cname)
            ' Clicking a name selects its color; the mouse-over event goes to a handler that does
            ' nothing.
            AddHandler ctl.NameClicked, AddressOf Me.ColorSelected
            AddHandler ctl.NameMouseOver, AddressOf Me.ColorPreSelected
            Me.flowNamelist.Controls.Add(ctl)
        Next

        Me.flowHSB.Controls.Add(Me.vBoxH)
        Me.flowHSB.Controls.Add(Me.vBoxS)
        Me.flowHSB.Controls.Add(Me.vBoxV)
        ' Each control in flowHSB is cast to ctlValueBox, so only value boxes may be in the panel
        ' when this loop runs.
        For Each item As ctlValueBox In Me.flowHSB.Controls
            AddHandler item.ValueChanged_int, AddressOf Me.IntValue_Changed
        Next

        Me.flowRGB.Controls.Add(Me.vBoxR)
        Me.flowRGB.Controls.Add(Me.vBoxG)
        Me.flowRGB.Controls.Add(Me.vBoxB)
        For Each item As ctlValueBox In Me.flowRGB.Controls
            AddHandler item.ValueChanged_int, AddressOf Me.IntValue_Changed
        Next

        Me.flowCMYK.Controls.Add(Me.vBoxC)
        Me.flowCMYK.Controls.Add(Me.vBoxM)
        Me.flowCMYK.Controls.Add(Me.vBoxY)
        Me.flowCMYK.Controls.Add(Me.vBoxK)
        For Each item As ctlValueBox In Me.flowCMYK.Controls
            AddHandler item.ValueChanged_int, AddressOf Me.IntValue_Changed
        Next

        Me.flowHEX.Controls.Add(Me.vBoxHEX)
        ' The hex box reports a string rather than an integer, so it has its own handler.
        AddHandler Me.vBoxHEX.ValueChanged_str, AddressOf Me.StrValue_Changed

        ' Default folder scanned for .pal files; cmdBrowseDir_Click can replace it.
        Me.tbDirectory.Text = Application.StartupPath() & "\Palettes"

        ' LoadPalette catches its own errors, so a missing folder only leaves the palette list
        ' empty.
        Me.LoadPalette()

    End Sub

#Region " Public method (1) to show form "

    ''' <summary>
    ''' Shadows rather than overrides, so the skin setup and the color result apply only when called
    ''' through a frmColorPicker reference. The result is _StartColor when the dialog returns OK and
    ''' CurrentColor otherwise, which covers the close button.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal cSkin As frmPalette.Skin, ByVal bgColor As Color, ByVal fColor As Color, _
                            ByVal CurrentColor As Color) As Color
        Me._bgColor = bgColor
        Me._fColor = fColor
        ' Set images
        If cSkin = frmPalette.Skin.Black Then
            Me._imgClose = My.Resources.bclose
            Me._imgCloseDown = My.Resources.bclose_down
            Me._imgTabOn = My.Resources.btab_on
            Me._imgTabOff = My.Resources.btab_off
            Me.pnFrame_b.BackgroundImage = My.Resources.tbframe_b
            Me.pnFrame_b_l.BackgroundImage = My.Resources.tbframe_b_l
            Me.pnFrame_b_r.BackgroundImage = My.Resources.tbframe_b_r
            Me.pnFrame_l.BackgroundImage = My.Resources.bgradient_t_l
            Me.pnFrame_r.BackgroundImage = My.Resources.bgradient_t_r
            Me.pnFrame_t.BackgroundImage = My.Resources.bframe_t
            Me.pnFrame_t_l.BackgroundImage = My.Resources.bframe_t_l
            Me.pnFrame_t_r.BackgroundImage = My.Resources.bframe_t_r
            Me.pnTab_b_l.BackgroundImage = My.Resources.btab_corner_b_l
            Me.pnTab_b_r.BackgroundImage = My.Resources.btab_corner_b_r
            Me.pnTab_t_l.BackgroundImage = My.Resources.btab_corner_t_l
            Me.pnTab_t_r.BackgroundImage = My.Resources.btab_corner_t_r
        Else
            Me._imgClose = My.Resources.close
            Me._imgCloseDown = My.Resources.close_down
            Me._imgTabOn = My.Resources.tab_on
            Me._imgTabOff = My.Resources.tab_off
            Me.pnFrame_b.BackgroundImage = My.Resources.frame_b
            Me.pnFrame_b_l.BackgroundImage = My.Resources.frame_b_l
            Me.pnFrame_b_r.BackgroundImage = My.Resources.frame_b_r
            Me.pnFrame_l.BackgroundImage = My.Resources.frame_l
            Me.pnFrame_r.BackgroundImage = My.Resources.frame_r
            Me.pnFrame_t.BackgroundImage = My.Resources.frame_t
            Me.pnFrame_t_l.BackgroundImage = My.Resources.frame_t_l
            Me.pnFrame_t_r.BackgroundImage = My.Resources.frame_t_r
            Me.pnTab_b_l.BackgroundImage = My.Resources.tab_corner_b_l
            Me.pnTab_b_r.BackgroundImage = My.Resources.tab_corner_b_r
            Me.pnTab_t_l.BackgroundImage = My.Resources.tab_corner_t_l
            Me.pnTab_t_r.BackgroundImage = My.Resources.tab_corner_t_r
        End If

        ' Set Close button image
        Me.cmdClose.BackgroundImage = Me._imgClose

        ' Set Tab's Image
        Me.cmdFromValue.BackgroundImage = Me._imgTabOn
        ' tab_Click, called below, resets these images from each tab's Tag, so the Tag values
        ' decide which tab appears active.
        Me.cmdFromName.BackgroundImage = Me._imgTabOff
        Me.cmdFromPalette.BackgroundImage = Me._imgTabOff
        Me.cmdFromPicture.BackgroundImage = Me._imgTabOff


        ' Set text color to all tabs
        Me.cmdFromValue.ForeColor = Me._fColor
        Me.cmdFromName.ForeColor = Me._fColor
        Me.cmdFromPalette.ForeColor = Me._fColor
        Me.cmdFromPicture.ForeColor = Me._fColor

        ' Set Selected Color
        Me.pnSelectedColor.BackColor = CurrentColor
        ' pnOriColor keeps the starting color for the close button and for clicking the original
        ' swatch.
        Me.pnOriColor.BackColor = CurrentColor
        Me.pnTabs.BackColor = bgColor
        Me.pnTab_l.BackColor = bgColor
        Me.pnTab_r.BackColor = bgColor

        ' A Nothing sender skips the Tag reset and only applies the existing Tags to tab images
        ' and group visibility.
        Me.tab_Click(Nothing, Nothing)

        ' cmdOK_Click is the path in this form that sets DialogResult.OK.
        If MyBase.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return Me._StartColor
        Else
            Return CurrentColor
        End If

    End Function

    ''' <summary>
    ''' The clicked tab's Tag becomes 1 and every other tab's becomes 0. Each group's visibility
    ''' comes from CBool of its tab's Tag, so 1 shows it and 0 or Nothing hides it. For example,
    ''' clicking cmdFromName shows flowNamelist and pnFromName and hides the other three groups.
    ''' </summary>
    Private Sub tab_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdFromValue.Click, cmdFromName.Click, cmdFromPalette.Click, cmdFromPicture.Click
        If sender IsNot Nothing Then
            ' Change tag to 0
            For n As Integer = 0 To Me._controlTab.Length - 1
                Me._controlTab(n).Tag = 0
            Next
            ' Change sender's tag to 1
            CType(sender, System.Windows.Forms.Button).Tag = 1
        End If
        ' Set tab image for selected tab and for those unselected
        For n As Integer = 0 To Me._controlTab.Length - 1
            ' CInt(Nothing) is 0, so a tab whose Tag was never set is drawn as off.
            If CInt(Me._controlTab(n).Tag) = 0 Then
                Me._controlTab(n).BackgroundImage = Me._imgTabOff
            Else
                Me._controlTab(n).BackgroundImage = Me._imgTabOn
            End If
        Next

        For n As Integer = 0 To Me._controlValue.Length - 1
            Me._controlValue(n).Visible = CBool(Me.cmdFromValue.Tag)
        Next
        For n As Integer = 0 To Me._controlName.Length - 1
            Me._controlName(n).Visible = CBool(Me.cmdFromName.Tag)
        Next
        For n As Integer = 0 To Me._controlPalette.Length - 1
            Me._controlPalette(n).Visible = CBool(Me.cmdFromPalette.Tag)
        Next
        For n As Integer = 0 To Me._controlPicture.Length - 1
            Me._controlPicture(n).Visible = CBool(Me.cmdFromPicture.Tag)
        Next

        ' Repeats the Tag reset and image update from the start of the handler; the second pass
        ' gives the same result.
        If sender IsNot Nothing Then
            ' Change tag to 0
            For n As Integer = 0 To Me._controlTab.Length - 1
                Me._controlTab(n).Tag = 0
            Next
            ' Change sender's tag to 1
            CType(sender, System.Windows.Forms.Button).Tag = 1
        End If

        ' Set tab image for selected tab and for those unselected
        For n As Integer = 0 To Me._controlTab.Length - 1
            If CInt(Me._controlTab(n).Tag) = 0 Then
                Me._controlTab(n).BackgroundImage = Me._imgTabOff
            Else
                Me._controlTab(n).BackgroundImage = Me._imgTabOn
            End If
        Next

        ' Keeps the extracted-colors label hidden while pbPreview has no background image;
        ' cmdBrowse_Click shows it again after an extraction.
        If Me.pbPreview.BackgroundImage Is Nothing Then
            Me.lbSelectAColor.Visible = False
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Copies the selection before setting DialogResult, since that closes the modal form and
        ' ShowDialog then reads _StartColor.
        Me._StartColor = Me.pnSelectedColor.BackColor
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#End Region

#Region " Public method (2) for drag-resize form and close "

    ''' <summary>
    ''' Shared by the frame, main, tab and preview areas so that dragging any of them moves the
    ''' form.
    ''' </summary>
    Private Sub formDrag_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles pbPreview.MouseDown, pnFrame_t.MouseDown, pnFrame_b.MouseDown, pnFrame_l.MouseDown, pnFrame_r.MouseDown, _
    pnMain.MouseDown, pnTabs.MouseDown, pnExtractedColors.MouseDown
        Me._x = e.X
        Me._y = e.Y
    End Sub

    Private Sub formDrag_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles pbPreview.MouseMove, pnFrame_t.MouseMove, pnFrame_b.MouseMove, pnFrame_l.MouseMove, pnFrame_r.MouseMove, _
    pnMain.MouseMove, pnTabs.MouseMove, pnExtractedColors.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Coordinates are relative to the sender, which moves with the form, so each move adds
            ' only the new pointer travel. For example, pressing at (10,5) and moving to (14,5)
            ' shifts the form 4 px right, after which the pointer is at (10,5) in the control
            ' again.
            Me.Location = New Point(Me.Left + (e.X - Me._x), Me.Top + (e.Y - Me._y))
        End If
    End Sub


    Private Sub cmdMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Restores the starting color before closing; with no OK result, ShowDialog returns
        ' CurrentColor.
        Me.pnSelectedColor.BackColor = Me.pnOriColor.BackColor
        Me.Close()
    End Sub

    Private Sub cmdMinimize_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinimize.MouseEnter
        ' The minimize hover images are the same for every skin.
        Me.cmdMinimize.BackgroundImage = My.Resources.min_down
    End Sub

    Private Sub cmdMinimize_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinimize.MouseLeave
        Me.cmdMinimize.BackgroundImage = My.Resources.min
    End Sub

    Private Sub cmdClose_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.MouseEnter
        ' The close hover images are the skin-specific pair chosen in ShowDialog.
        Me.cmdClose.BackgroundImage = Me._imgCloseDown
    End Sub

    Private Sub cmdClose_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.MouseLeave
        Me.cmdClose.BackgroundImage = Me._imgClose
    End Sub

#End Region

#End Region

#Region " HSB, RGB, CMYK , HEX and Name Selectors "

#Region " Draw HS color patch "

    ''' <summary>
    ''' Index n holds the map for brightness n percent, matching the files drawHSMap writes; index
    ''' 101 stays Nothing.
    ''' </summary>
    Private Sub LoadHSMaps()
        Me._HSMaps(0) = My.Resources.HSB_Map_B0
        Me._HSMaps(1) = My.Resources.HSB_Map_B1
        Me._HSMaps(2) = My.Resources.HSB_Map_B2
        Me._HSMaps(3) = My.Resources.HSB_Map_B3
        Me._HSMaps(4) = My.Resources.HSB_Map_B4
        Me._HSMaps(5) = My.Resources.HSB_Map_B5
        Me._HSMaps(6) = My.Resources.HSB_Map_B6
        Me._HSMaps(7) = My.Resources.HSB_Map_B7
        Me._HSMaps(8) = My.Resources.HSB_Map_B8
        Me._HSMaps(9) = My.Resources.HSB_Map_B9
        Me._HSMaps(10) = My.Resources.HSB_Map_B10
        Me._HSMaps(11) = My.Resources.HSB_Map_B11
        Me._HSMaps(12) = My.Resources.HSB_Map_B12
        Me._HSMaps(13) = My.Resources.HSB_Map_B13
        Me._HSMaps(14) = My.Resources.HSB_Map_B14
        Me._HSMaps(15) = My.Resources.HSB_Map_B15
        Me._HSMaps(16) = My.Resources.HSB_Map_B16
        Me._HSMaps(17) = My.Resources.HSB_Map_B17
        Me._HSMaps(18) = My.Resources.HSB_Map_B18
        Me._HSMaps(19) = My.Resources.HSB_Map_B19
        Me._HSMaps(20) = My.Resources.HSB_Map_B20
        Me._HSMaps(21) = My.Resources.HSB_Map_B21
        Me._HSMaps(22) = My.Resources.HSB_Map_B22
        Me._HSMaps(23) = My.Resources.HSB_Map_B23
        Me._HSMaps(24) = My.Resources.HSB_Map_B24
        Me._HSMaps(25) = My.Resources.HSB_Map_B25
        Me._HSMaps(26) = My.Resources.HSB_Map_B26
        Me._HSMaps(27) = My.Resources.HSB_Map_B27
        Me._HSMaps(28) = My.Resources.HSB_Map_B28
        Me._HSMaps(29) = My.Resources.HSB_Map_B29
        Me._HSMaps(30) = My.Resources.HSB_Map_B30
        Me._HSMaps(31) = My.Resources.HSB_Map_B31
        Me._HSMaps(32) = My.Resources.HSB_Map_B32
        Me._HSMaps(33) = My.Resources.HSB_Map_B33
        Me._HSMaps(34) = My.Resources.HSB_Map_B34
        Me._HSMaps(35) = My.Resources.HSB_Map_B35
        Me._HSMaps(36) = My.Resources.HSB_Map_B36
        Me._HSMaps(37) = My.Resources.HSB_Map_B37
        Me._HSMaps(38) = My.Resources.HSB_Map_B38
        Me._HSMaps(39) = My.Resources.HSB_Map_B39
        Me._HSMaps(40) = My.Resources.HSB_Map_B40
        Me._HSMaps(41) = My.Resources.HSB_Map_B41
        Me._HSMaps(42) = My.Resources.HSB_Map_B42
        Me._HSMaps(43) = My.Resources.HSB_Map_B43
        Me._HSMaps(44) = My.Resources.HSB_Map_B44
        Me._HSMaps(45) = My.Resources.HSB_Map_B45
        Me._HSMaps(46) = My.Resources.HSB_Map_B46
        Me._HSMaps(47) = My.Resources.HSB_Map_B47
        Me._HSMaps(48) = My.Resources.HSB_Map_B48
        Me._HSMaps(49) = My.Resources.HSB_Map_B49
        Me._HSMaps(50) = My.Resources.HSB_Map_B50
        Me._HSMaps(51) = My.Resources.HSB_Map_B51
        Me._HSMaps(52) = My.Resources.HSB_Map_B52
        Me._HSMaps(53) = My.Resources.HSB_Map_B53
        Me._HSMaps(54) = My.Resources.HSB_Map_B54
        Me._HSMaps(55) = My.Resources.HSB_Map_B55
        Me._HSMaps(56) = My.Resources.HSB_Map_B56
        Me._HSMaps(57) = My.Resources.HSB_Map_B57
        Me._HSMaps(58) = My.Resources.HSB_Map_B58
        Me._HSMaps(59) = My.Resources.HSB_Map_B59
        Me._HSMaps(60) = My.Resources.HSB_Map_B60
        Me._HSMaps(61) = My.Resources.HSB_Map_B61
        Me._HSMaps(62) = My.Resources.HSB_Map_B62
        Me._HSMaps(63) = My.Resources.HSB_Map_B63
        Me._HSMaps(64) = My.Resources.HSB_Map_B64
        Me._HSMaps(65) = My.Resources.HSB_Map_B65
        Me._HSMaps(66) = My.Resources.HSB_Map_B66
        Me._HSMaps(67) = My.Resources.HSB_Map_B67
        Me._HSMaps(68) = My.Resources.HSB_Map_B68
        Me._HSMaps(69) = My.Resources.HSB_Map_B69
        Me._HSMaps(70) = My.Resources.HSB_Map_B70
        Me._HSMaps(71) = My.Resources.HSB_Map_B71
        Me._HSMaps(72) = My.Resources.HSB_Map_B72
        Me._HSMaps(73) = My.Resources.HSB_Map_B73
        Me._HSMaps(74) = My.Resources.HSB_Map_B74
        Me._HSMaps(75) = My.Resources.HSB_Map_B75
        Me._HSMaps(76) = My.Resources.HSB_Map_B76
        Me._HSMaps(77) = My.Resources.HSB_Map_B77
        Me._HSMaps(78) = My.Resources.HSB_Map_B78
        Me._HSMaps(79) = My.Resources.HSB_Map_B79
        Me._HSMaps(80) = My.Resources.HSB_Map_B80
        Me._HSMaps(81) = My.Resources.HSB_Map_B81
        Me._HSMaps(82) = My.Resources.HSB_Map_B82
        Me._HSMaps(83) = My.Resources.HSB_Map_B83
        Me._HSMaps(84) = My.Resources.HSB_Map_B84
        Me._HSMaps(85) = My.Resources.HSB_Map_B85
        Me._HSMaps(86) = My.Resources.HSB_Map_B86
        Me._HSMaps(87) = My.Resources.HSB_Map_B87
        Me._HSMaps(88) = My.Resources.HSB_Map_B88
        Me._HSMaps(89) = My.Resources.HSB_Map_B89
        Me._HSMaps(90) = My.Resources.HSB_Map_B90
        Me._HSMaps(91) = My.Resources.HSB_Map_B91
        Me._HSMaps(92) = My.Resources.HSB_Map_B92
        Me._HSMaps(93) = My.Resources.HSB_Map_B93
        Me._HSMaps(94) = My.Resources.HSB_Map_B94
        Me._HSMaps(95) = My.Resources.HSB_Map_B95
        Me._HSMaps(96) = My.Resources.HSB_Map_B96
        Me._HSMaps(97) = My.Resources.HSB_Map_B97
        Me._HSMaps(98) = My.Resources.HSB_Map_B98
        Me._HSMaps(99) = My.Resources.HSB_Map_B99
        Me._HSMaps(100) = My.Resources.HSB_Map_B100
    End Sub

    ''' <summary>
    ''' Generates the 101 bitmap files HSB_Map_B0 to HSB_Map_B100 that LoadHSMaps reads as
    ''' resources, one per brightness percent. Each is 360 x 100, with hue on x (0 to 359) and
    ''' saturation on y.
    ''' </summary>
    Public Sub drawHSMap(ByVal DestDir As String)
        Dim r, g, b As Byte
        Dim nextColor As Color
        Dim xStep As Integer = 1
        Dim yStep As Integer = 1
        Dim vv As Single = 0
        Dim bSize As Size = New Size(1, 1)
        Dim xNext, yNext As Integer
        Dim hh, ss As Single
        hh = 0
        ss = 0


        Dim mapBitmap As Bitmap
        ' vv runs from 0 to 100 inclusive, giving 101 maps.
        For vv = 0 To 100
            mapBitmap = New Bitmap(360, 100)
            hh = 0
            Do
                ss = 0
                Do
                    ' With xStep and bSize.Width both 1, the column equals the hue; for example,
                    ' hh = 200 gives x = 200.
                    xNext = CInt(hh / xStep * bSize.Width)
                    ' Saturation 0 is the top row and 99 is the bottom row.
                    yNext = CInt(ss)
                    ' Hue is passed in degrees; saturation and brightness are turned from percents
                    ' into 0–1 fractions.
                    Me._gc.HSBtoRGB(hh, ss / 100, vv / 100, r, g, b)
                    nextColor = Color.FromArgb(r, g, b)
                    For x As Integer = xNext To xNext + bSize.Width - 1
                        For y As Integer = yNext To yNext + bSize.Height - 1
                            mapBitmap.SetPixel(x, y, nextColor)
                        Next
                    Next
                    ss = ss + yStep
                Loop Until ss > 100 - yStep
                hh = hh + xStep
            Loop Until hh > 360 - xStep

            ' CStr of a whole-number Single has no decimal part, so vv = 37 gives HSB_Map_B37.bmp.
            mapBitmap.Save(DestDir & "\HSB_Map_B" & CStr(vv) & ".bmp", System.Drawing.Imaging.ImageFormat.Bmp)
            mapBitmap.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' pnHS.Tag records the brightness index last shown, so the background is only reassigned when
    ''' that index changes.
    ''' </summary>
    Public Sub DrawHScolorPatch()
        If Me._vv = Me.pnHS.Tag Then Exit Sub
        Me.pnHS.Tag = CInt(Me._vv)

        ' Load image using bitmap file
        Me.pnHS.BackgroundImage = Me._HSMaps(CInt(Me._vv))
    End Sub

#End Region

#Region " Draw B patch "

    ''' <summary>
    ''' Paints the brightness strip for the current _hh and _ss, from full brightness at the top to
    ''' zero at the bottom, and then draws a white marker at _vv. The drawing uses CreateGraphics
    ''' and does not persist, so pnB_Paint calls this again on every repaint.
    ''' </summary>
    Private Sub DrawBcolorPatch()
        Dim graph As Graphics = Me.pnB.CreateGraphics

        ' Draw brightness gradient lines
        Dim v As Single
        Dim JJ As Integer = 0
        Do
            Dim rg, gg, bg As Byte
            Me._gc.HSBtoRGB(Me._hh, Me._ss / 100, (100 - v) / 100, rg, gg, bg)
            ' Row for step v is v percent of the height. For example, with a height of 150 and v =
            ' 10, rows 15 and 16 get brightness 0.9. Two lines per step leave no gaps while the
            ' height is at most 200 px.
            JJ = CInt(v * Me.pnB.Height / 100)
            Using p As New Pen(System.Drawing.Color.FromArgb(rg, gg, bg), 1)
                graph.DrawLine(p, 0, JJ, Me.pnB.Width - 1, JJ)
                graph.DrawLine(p, 0, JJ + 1, Me.pnB.Width - 1, JJ + 1)
            End Using
            v = v + 1
        Loop Until v >= 100

        ' Draw the current brightness position
        graph.DrawLine(Pens.White, 0, CSng((100 - Me._vv) / 100 * Me.pnB.Height), Me.pnB.Width, CSng((100 - Me._vv) / 100 * Me.pnB.Height))
        graph.Dispose()
    End Sub

#End Region

#Region " Handles Mouse Event for HS patch and H selector "

    Private Sub cmdRandomColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRandomColor.Click
        Dim R As New System.Random(Date.Now.Millisecond)
        ' R.Next(0, 256) gives 0 to 255 for each channel. The seed comes from the current
        ' millisecond, so there are at most 1000 different sequences.
        Me._StartColor = Color.FromArgb(R.Next(0, 256), R.Next(0, 256), R.Next(0, 256))
        Me.pnSelectedColor.BackColor = Me._StartColor
    End Sub

    Private Sub pnHS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnHS.MouseUp
        Dim g As Graphics = Me.pnHS.CreateGraphics()
        ' Marks the release point directly on screen; the Refresh in pnHS_MouseDown erases the
        ' mark on the next click.
        g.DrawEllipse(Pens.White, New Rectangle(e.X - 2, e.Y - 2, 4, 4))
    End Sub

    Private Sub pnHS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnHS.MouseDown
        Me.pnHS.Refresh()
        ' Scales the click to hue 0–360 and saturation 0–100. For example, on a 180 px wide panel,
        ' x = 90 gives hue 180.
        Me._hh = CInt(e.X / Me.pnHS.Width * 360)
        Me._ss = CInt(e.Y / Me.pnHS.Height * 100)
        ' The color is read from the map bitmap at (hue, saturation), which works because each map
        ' is 360 × 100. This keeps the selection identical to the pixel shown.
        Me.pnSelectedColor.BackColor = CType(Me.pnHS.BackgroundImage, Bitmap).GetPixel(CInt(Me._hh), CInt(Me._ss))
    End Sub

    Private Sub pnHS_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnHS.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Mouse events keep arriving outside the panel while the button is held, so points
            ' outside its bounds are dropped here.
            If e.X < 0 Or e.Y < 0 Or e.X >= Me.pnHS.Width Or e.Y >= Me.pnHS.Height Then Exit Sub
            Me._hh = CInt(e.X / Me.pnHS.Width * 360)
            Me._ss = CInt(e.Y / Me.pnHS.Height * 100)
            Me.pnSelectedColor.BackColor = CType(Me.pnHS.BackgroundImage, Bitmap).GetPixel(CInt(Me._hh), CInt(Me._ss))
        End If
    End Sub

    Private Sub pnB_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnB.MouseDown
        Dim r, g, b As Byte
        ' A plain click reuses the stored _vv; only dragging in pnB changes the brightness.
        Me._gc.HSBtoRGB(Me._hh, Me._ss / 100, Me._vv / 100, r, g, b)
        Me.pnSelectedColor.BackColor = Color.FromArgb(r, g, b)
    End Sub

    Private Sub pnB_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnB.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.X < 0 Or e.Y < 0 Or e.X >= Me.pnB.Width Or e.Y >= Me.pnB.Height Then Exit Sub
            ' The bottom of the strip maps to about 0 and the top to 100. For example, on a 200 px
            ' strip, y = 50 gives (200 − 50) / 200 × 100 = 75.
            Me._vv = CSng(CInt(Me.pnB.Height - e.Y) / Me.pnB.Height * 100)
            Dim g As Graphics = Me.pnB.CreateGraphics()
            ' This line is drawn over the old strip; when the color below changes,
            ' BackColorChanged redraws the whole strip, which replaces the drag lines with a
            ' single marker.
            g.DrawLine(Pens.White, 0, e.Y, Me.pnB.Width, e.Y)

            Dim r, gg, b As Byte
            Me._gc.HSBtoRGB(Me._hh, Me._ss / 100, Me._vv / 100, r, gg, b)
            Me.pnSelectedColor.BackColor = Color.FromArgb(r, gg, b)
        End If
    End Sub

    Private Sub pnB_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnB.Paint
        Me.DrawBcolorPatch()
    End Sub

#End Region

#Region " Input Color Value control events and selected new color event "

    ''' <summary>
    ''' Central sync point for every route that sets pnSelectedColor. It writes all value boxes
    ''' while _ignoreEvent is set, so the box events this raises return at once. When
    ''' IntValue_Changed or StrValue_Changed set the color themselves, the flag is already set and
    ''' this handler returns.
    ''' </summary>
    Private Sub pnSelectedColor_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnSelectedColor.BackColorChanged
        Dim c As Color = Me.pnSelectedColor.BackColor
        If Me._ignoreEvent Then Exit Sub
        Me._ignoreEvent = True


        Dim CC, MM, YY, KK As Integer
        Me._gc.RGBtoCMYK(c.R, c.G, c.B, CC, MM, YY, KK)
        Dim h, s, v As Double
        Me._gc.RGBtoHSB(c, h, s, v)
        Me.vBoxHEX.Value_Str = Me._gc.RGBtoHEX(c.R, c.G, c.B)
        Me.vBoxR.Value_Int = c.R
        Me.vBoxG.Value_Int = c.G
        Me.vBoxB.Value_Int = c.B
        ' Hue comes back in degrees; saturation and brightness come back as 0–1 fractions and are
        ' scaled to the percent boxes.
        Me.vBoxH.Value_Int = CInt(h)
        Me.vBoxS.Value_Int = CInt(s * 100)
        Me.vBoxV.Value_Int = CInt(v * 100)
        Me.vBoxC.Value_Int = CC
        Me.vBoxM.Value_Int = MM
        Me.vBoxY.Value_Int = YY
        Me.vBoxK.Value_Int = KK

        ' Reads the rounded box values back, so the patches match the integers shown.
        Me._hh = Me.vBoxH.Value_Int
        Me._ss = Me.vBoxS.Value_Int
        Me._vv = Me.vBoxV.Value_Int
        Me.DrawHScolorPatch()
        Me.DrawBcolorPatch()
        Me._ignoreEvent = False
    End Sub

#Region " Int Value Changed "

    ''' <summary>
    ''' Handles all ValueBoxs with int value
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="NewIntValue"></param>
    ''' <remarks></remarks>
    Private Sub IntValue_Changed(ByVal sender As Object, ByVal NewIntValue As Integer)
        ' Works out which color model the sender belongs to, converts that group's boxes to RGB,
        ' then fills the other groups, the hex box, the stored HSB values and the patches. Only
        ' the ten integer boxes are attached to this handler, so one branch always matches.
        If Me._ignoreEvent Then Exit Sub
        Me._ignoreEvent = True
        Dim R, G, B As Byte
        Dim newColor As Color
        Dim C, M, Y, K As Integer
        Dim h, ss, v As Double
        Dim box As Object = CType(sender, ctlValueBox)
        If box Is Me.vBoxR Or box Is Me.vBoxG Or box Is Me.vBoxB Then
            ' CType to Byte throws OverflowException for values outside 0 to 255, so the RGB boxes
            ' must stay within that range.
            R = CType(Me.vBoxR.Value_Int, Byte)
            G = CType(Me.vBoxG.Value_Int, Byte)
            B = CType(Me.vBoxB.Value_Int, Byte)
            newColor = Color.FromArgb(R, G, B)
            Me._gc.RGBtoHSB(newColor, h, ss, v)
            Me._gc.RGBtoCMYK(R, G, B, C, M, Y, K)
            Me.vBoxH.Value_Int = CInt(h)
            Me.vBoxS.Value_Int = CInt(ss * 100)
            Me.vBoxV.Value_Int = CInt(v * 100)
            Me.vBoxC.Value_Int = C
            Me.vBoxM.Value_Int = M
            Me.vBoxY.Value_Int = Y
            Me.vBoxK.Value_Int = K
        ElseIf box Is Me.vBoxH Or box Is Me.vBoxS Or box Is Me.vBoxV Then
            ' Hue is passed in degrees and the saturation and brightness percents as 0–1
            ' fractions.
            Me._gc.HSBtoRGB(CSng(Me.vBoxH.Value_Int), CSng(Me.vBoxS.Value_Int / 100), CSng(Me.vBoxV.Value_Int / 100), R, G, B)
            newColor = Color.FromArgb(R, G, B)
            Me._gc.RGBtoCMYK(R, G, B, C, M, Y, K)
            Me.vBoxR.Value_Int = R
            Me.vBoxG.Value_Int = G
            Me.vBoxB.Value_Int = B
            Me.vBoxC.Value_Int = C
            Me.vBoxM.Value_Int = M
            Me.vBoxY.Value_Int = Y
            Me.vBoxK.Value_Int = K
        ElseIf box Is Me.vBoxC Or box Is Me.vBoxM Or box Is Me.vBoxY Or box Is Me.vBoxK Then
            Me._gc.CMYKtoRGB(Me.vBoxC.Value_Int, Me.vBoxM.Value_Int, Me.vBoxY.Value_Int, Me.vBoxK.Value_Int, R, G, B)
            newColor = Color.FromArgb(R, G, B)
            Me._gc.RGBtoHSB(newColor, h, ss, v)
            Me.vBoxR.Value_Int = R
            Me.vBoxG.Value_Int = G
            Me.vBoxB.Value_Int = B
            Me.vBoxH.Value_Int = CInt(h)
            Me.vBoxS.Value_Int = CInt(ss * 100)
            Me.vBoxV.Value_Int = CInt(v * 100)
        End If

        Me._hh = Me.vBoxH.Value_Int
        Me._ss = Me.vBoxS.Value_Int
        Me._vv = Me.vBoxV.Value_Int
        Me.vBoxHEX.Value_Str = Me._gc.RGBtoHEX(R, G, B)
        ' Set while _ignoreEvent is True, so BackColorChanged returns without repeating this work.
        Me.pnSelectedColor.BackColor = newColor
        Me.DrawHScolorPatch()
        Me.DrawBcolorPatch()

        Me._ignoreEvent = False
    End Sub

#End Region

#Region " Str (Hex string) Value Changed "

    ''' <summary>
    ''' Handles HEXstring
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="newStrValue"></param>
    ''' <remarks></remarks>
    Private Sub StrValue_Changed(ByVal sender As Object, ByVal newStrValue As String)
        ' Nothing happens until the text is exactly six characters long, so partial typing is
        ' ignored and the sixth character triggers the update.
        If Me._ignoreEvent Or newStrValue.Length <> 6 Then Exit Sub
        Me._ignoreEvent = True
        Try
            Dim R, G, B As Byte
            Dim C, M, Y, K As Integer
            Dim H, S, V As Double
            Dim newColor As Color
            Me._gc.HEXtoRGB(newStrValue, R, G, B)
            newColor = Color.FromArgb(R, G, B)
            Me._gc.RGBtoCMYK(R, G, B, C, M, Y, K)
            Me._gc.RGBtoHSB(newColor, H, S, V)
            Me.vBoxR.Value_Int = R
            Me.vBoxG.Value_Int = G
            Me.vBoxB.Value_Int = B
            Me.vBoxC.Value_Int = C
            Me.vBoxM.Value_Int = M
            Me.vBoxY.Value_Int = Y
            Me.vBoxK.Value_Int = K
            Me.vBoxH.Value_Int = CInt(H)
            Me.vBoxS.Value_Int = CInt(S * 100)
            Me.vBoxV.Value_Int = CInt(V * 100)
            Me._hh = Me.vBoxH.Value_Int
            Me._ss = Me.vBoxS.Value_Int
            Me._vv = Me.vBoxV.Value_Int
            Me.pnSelectedColor.BackColor = newColor
            Me.DrawHScolorPatch()
            Me.DrawBcolorPatch()
        Catch ex As Exception
            ' Any conversion error is raised again as a plain Exception whose message is the
            ' original exception's ToString text.
            Throw New Exception(ex.ToString)
        End Try
        Me._ignoreEvent = False

    End Sub

#End Region

#Region " Old Name Selector event (frmColorNamePicker_OldVersion_NO_NEED)"

    ''' <summary>
    ''' The name argument is not used; only the color is applied.
    ''' </summary>
    Private Sub ColorSelected(ByVal c As Color, ByVal n As String)
        Me.pnSelectedColor.BackColor = c
    End Sub

    ''' <summary>
    ''' Attached to the name rows' mouse-over event; hovering changes nothing.
    ''' </summary>
    Private Sub ColorPreSelected(ByVal c As Color, ByVal n As String)
    End Sub

#End Region

#End Region

#End Region

#Region " Image Color Extraction "

    ''' <summary>
    ''' Raised by the extracted-colors palette when the user picks one of its cells.
    ''' </summary>
    Private Sub _paletteExtracted_NewCellSelected(ByVal sender As Object, ByVal cc As System.Drawing.Color) Handles _paletteExtracted.PaletteControl_SelectNewCellEvent
        Me.pnSelectedColor.BackColor = cc
    End Sub

    ''' <summary>
    ''' Loads the chosen image, shows a thumbnail, extracts colors into a Hashtable keyed 0 to n−1,
    ''' and shows them in a new PaletteControl_new inside pnExtractedColors.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim dialogOpenFile As New OpenFileDialog
        With dialogOpenFile
            .Title = "Select an Image to Extract Colors..."
            .InitialDirectory = Application.StartupPath()
            .Filter = "All Image Files (Bitmap, JPEG, PNG, GIF)|*.bmp;*.jpg;*.png;*.gif|All Files (*.*)|*.*"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                Me.tbImagePath.Text = "Loading... Please wait..."
                ' Forces the status text to paint before the blocking load starts.
                Me.Refresh()

                ' Leaving here keeps the "Loading..." text in the box.
                If dialogOpenFile.FileName = "" Then Exit Sub

                Console.WriteLine(dialogOpenFile.FileName)
                Me._img = CType(Bitmap.FromFile(dialogOpenFile.FileName), Bitmap)

                'Load Image
                Dim confined As Single = CSng(Me._img.Width / Me._img.Height)
                ' Keeps the aspect ratio at the preview height. For example, an 800 × 600 image in
                ' a 90 px tall box gives a 120 × 90 thumbnail.
                Me.pbPreview.Image = Me._img.GetThumbnailImage(CInt(confined * Me.pbPreview.Height), Me.pbPreview.Height, Nothing, Nothing)

                Me.tbImagePath.Text = "Extracting... Please wait..."
                Me.Refresh()
                'Extract and show color
                Me._RGBsList = Me._p2c.BitmapToRGBIntegerArray(Me._img, 8)

                Dim cc As Color
                Dim ht As New Hashtable
                For n As Integer = 0 To Me._RGBsList.Count - 1
                    ' Color.FromArgb throws if any extracted channel falls outside 0 to 255.
                    cc = Color.FromArgb(CType(Me._RGBsList.Item(n)(0), Integer), _
                                        CType(Me._RGBsList.Item(n)(1), Integer), _
                                        CType(Me._RGBsList.Item(n)(2), Integer))
                    ht.Add(n, cc)
                Next
                ' Reset label for color extracted
                Me.lbSelectAColor.Visible = True

                Me._paletteExtracted = New LorvaFen.PaletteControl_new(ht, Nothing, Color.White, True, LorvaFen.PaletteControl_new.pStyle.MxN, 2, 4, 30, 30, 0, 0, 0)
                CType(Me._paletteExtracted, Control).Show()

                Me.tbImagePath.Text = dialogOpenFile.FileName

            End If

        End With


        ' Runs whatever the dialog result was, so a cancel clears the panel and adds back the
        ' instance _paletteExtracted already holds.
        With Me.pnExtractedColors
            .Controls.Clear()
            .Controls.Add(Me._paletteExtracted)
        End With


    End Sub

#End Region

#Region " Palette selection "

    '' Palette selection handlers

    Private Sub LoadPalette()
        ' Uses the folder currently shown in tbDirectory.
        LoadPalette(Me.tbDirectory.Text)
    End Sub

    ''' <summary>
    ''' Clears the list, then adds a 60 × 45 clickable preview for each file in the folder whose
    ''' name ends in exactly ".pal" or ".PAL"; subfolders and other casings are skipped. Each
    ''' preview stores its file path in Tag so that a click can reload the full palette. An
    ''' exception stops the scan, keeps the previews added so far and is written to the console.
    ''' </summary>
    Private Sub LoadPalette(ByVal DirPath As String)
        Try

            Me.flowPalette.Controls.Clear()
            Dim strXML As String
            For Each strXML In IO.Directory.GetFiles(DirPath)
                If strXML.Substring(CInt(strXML.Length - 4), 4) = ".pal" Or _
                    strXML.Substring(CInt(strXML.Length - 4), 4) = ".PAL" Then
                    Dim newPalette As LorvaFen.PaletteControl_new = New LorvaFen.FileIO().Load(strXML)
                    Dim pratio As Single = CSng(newPalette.Width / newPalette.Height)
                    Dim newPreview As New PictureBox
                    newPreview.Width = 60
                    newPreview.Height = 45
                    newPreview.SizeMode = PictureBoxSizeMode.CenterImage
                    newPreview.Image = newPalette.PreviewBitmap(newPreview.Width, newPreview.Height)
                    newPreview.Cursor = Cursors.Hand
                    newPreview.Tag = strXML
                    AddHandler newPreview.Click, AddressOf paletteSelected
                    Me.flowPalette.Controls.Add(newPreview)
                End If
            Next

        Catch ex As Exception
            System.Console.WriteLine("Error loading palette into picker" & vbCr & vbCr & ex.ToString)
        End Try

    End Sub

    Private Sub paletteSelected(ByVal sender As Object, ByVal e As EventArgs)
        ' The old preview palette is disposed before the panel is cleared, so only one loaded
        ' palette is kept here at a time.
        If Me.pnPreviewPalette.Controls.Count > 0 Then Me.pnPreviewPalette.Controls(0).Dispose()
        Me.pnPreviewPalette.Controls.Clear()
        Dim pp As LorvaFen.PaletteControl_new = New LorvaFen.FileIO().Load(CStr(CType(sender, PictureBox).Tag))
        pp.StaticPalette = True
        pp.ResizeToScale(Me.pnPreviewPalette.Width, Me.pnPreviewPalette.Height)
        ' Centres the scaled palette. For example, in a 300 × 200 panel a 240 × 200 palette gets
        ' Left = 150 − 120 = 30 and Top = 0.
        pp.Left = CInt(Me.pnPreviewPalette.Width / 2) - CInt(pp.Width / 2)
        pp.Top = CInt(Me.pnPreviewPalette.Height / 2) - CInt(pp.Height / 2)

        ' Picking a cell in the preview palette becomes the selected color.
        AddHandler pp.PaletteControl_SelectNewCellEvent, AddressOf Me.paletteColorSelected
        Me.pnPreviewPalette.Controls.Add(pp)

    End Sub

    Private Sub paletteColorSelected(ByVal sender As Object, ByVal selectedColor As Color)
        Me.pnSelectedColor.BackColor = selectedColor
    End Sub

#End Region

#Region " Browse button event to change directory of palette "

    Private Sub cmdBrowseDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseDir.Click
        ' Load Palette Directory
        Dim s As New FolderBrowserDialog()
        With s
            ' The dialog always starts at the default Palettes folder, whatever tbDirectory
            ' currently shows.
            .SelectedPath = Application.StartupPath() & "\Palettes"
            If .ShowDialog = DialogResult.OK Then
                Me.tbDirectory.Text = .SelectedPath.ToString
                ' The list is reloaded only when the user confirms a folder.
                Me.LoadPalette(.SelectedPath.ToString)
            End If
        End With
    End Sub

#End Region

#Region " Add Original Color "

    Private Sub pnOriColor_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles pnOriColor.MouseClick
        ' Resets the selection to the color ShowDialog was given; BackColorChanged then refreshes
        ' the boxes and patches.
        Me.pnSelectedColor.BackColor = Me.pnOriColor.BackColor
    End Sub

#End Region

End Class
