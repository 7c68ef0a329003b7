''' <summary>
''' An about dialog that switches its frame, background, logo and close-button artwork between two
''' image sets, depending on the skin passed in. The constructor builds the controls, sets the title
''' and version text and clips the window to rounded corners. Callers use the three-argument
''' ShowDialog, which stores the colors, picks the images and only then opens the form modally. The
''' close button swaps between two images held in fields as the mouse enters and leaves, and these
''' fields are filled only by that ShowDialog overload.
''' </summary>
Public Class frmAbout

    Dim _bgColor As Color = Color.FromArgb(238, 238, 238)
    Dim lineColor As Color = Color.FromArgb(204, 204, 204)
    Dim _fColor As Color = Color.FromArgb(102, 102, 102)

    Dim _imgClose As Image
    Dim _imgCloseDown As Image


    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Text = "About QuabeZa 3.0"

        Me.lbProgVer.Text = "QuabeZa v3.0"

        ' Runs after InitializeComponent so that Width and Height are the designer's final size; a
        ' later resize would not re-clip the corners.
        modGUI.ClipRoundCorners(Me, 0, 0, Me.Width, Me.Height, 9)

    End Sub

    ''' <summary>
    ''' Show the dialog box
    ''' </summary>
    Overloads Sub ShowDialog(ByVal cSkin As frmPalette.Skin, ByVal fColor As Color, ByVal bgColor As Color)
        _fColor = fColor
        _bgColor = bgColor


        Me.BackColor = _bgColor

        ' Any skin other than Black falls through to the light image set.
        If cSkin = frmPalette.Skin.Black Then
            _imgClose = My.Resources.bclose
            _imgCloseDown = My.Resources.bclose_down

            Me.pnFrame_b.BackgroundImage = My.Resources.bframe_b
            Me.pnFrame_b_l.BackgroundImage = My.Resources.bframe_b_l
            Me.pnFrame_b_r.BackgroundImage = My.Resources.bframe_b_r

            Me.pnFrame_l.BackgroundImage = My.Resources.bgradient_l
            Me.pnFrame_r.BackgroundImage = My.Resources.bgradient_r

            Me.pnFrame_t.BackgroundImage = My.Resources.bframe_t
            Me.pnFrame_t_l.BackgroundImage = My.Resources.bframe_t_l
            Me.pnFrame_t_r.BackgroundImage = My.Resources.bframe_t_r

            Me.pnMain.BackgroundImage = My.Resources.bgradient

            Me.lbBottLogo.Image = My.Resources.blogo
        Else
            _imgClose = My.Resources.close
            _imgCloseDown = My.Resources.close_down

            Me.pnFrame_b.BackgroundImage = My.Resources.frame_b
            Me.pnFrame_b_l.BackgroundImage = My.Resources.frame_b_l
            Me.pnFrame_b_r.BackgroundImage = My.Resources.frame_b_r

            Me.pnFrame_l.BackgroundImage = My.Resources.frame_l
            Me.pnFrame_r.BackgroundImage = My.Resources.frame_r

            Me.pnFrame_t.BackgroundImage = My.Resources.frame_t
            Me.pnFrame_t_l.BackgroundImage = My.Resources.frame_t_l
            Me.pnFrame_t_r.BackgroundImage = My.Resources.frame_t_r

            ' The light skin clears the main panel's image so the BackColor set above shows
            ' through.
            Me.pnMain.BackgroundImage = Nothing

            Me.lbBottLogo.Image = My.Resources.logo
        End If

        ' Starts the button in its resting image before the form is shown.
        Me.cmdClose.BackgroundImage = _imgClose

        ' Blocks until the dialog closes.
        MyBase.ShowDialog()

    End Sub

    Private Sub frmAbout_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

    End Sub

    Private Sub cmdContactEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContactEmail.Click

        Try
            ' A mailto link opens the default mail client; if that fails, the catch shows the
            ' addresses in a message box instead.
            System.Diagnostics.Process.Start("mailto:info@palette-app.example")

        Catch ex As Exception

            MsgBox("We welcome your feedback at info@palette-app.example." & vbCr & _
                 "For Customer Support, please write in to support@palette-app.example" & vbCr & _
                 "for prompt assistance.")

        End Try

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub

    Private Sub cmdClose_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.MouseEnter
        Me.cmdClose.BackgroundImage = _imgCloseDown
    End Sub

    Private Sub cmdClose_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.MouseLeave
        Me.cmdClose.BackgroundImage = _imgClose
    End Sub
End Class
