' Handles the palette form's help, license, update and theme menu commands, and reacts to the
' palette control's cell-swap event. It also holds a small tooltip helper and a ToolStripRenderer
' subclass that paints gradient backgrounds. The theme handlers store the chosen value in the
' form's _activeSkin field before passing it to SetSkin, so that field holds the last theme
' applied. Failures from opening the web page or the manual are caught and reported in tbStatus
' rather than raised.
Imports LorvaFen.PaletteControl_new
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.IO
Imports AxVBOLock
Imports System.ComponentModel.Design

Partial Public Class frmPalette
    Inherits System.Windows.Forms.Form

#Region "Global Modifiers (Enums..)"

    ''' <summary>
    ''' The explicit values fix each display format's underlying integer, from 0 for RGB to 3 for
    ''' CMYK.
    ''' </summary>
    Public Enum ColorValueType

        RGB = 0
        HEX = 1
        HSB = 2
        CMYK = 3

    End Enum

    ''' <summary>
    ''' With no explicit values, Black is 0 and Standard is 1; the theme menu handlers below assign
    ''' these to _activeSkin.
    ''' </summary>
    Enum Skin

        Black
        Standard

    End Enum
#End Region   

    '******* Menu Options Handling *******
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' After two cells trade places, the current-colour swatch is refreshed from the palette's
    ''' StartColor and redo is disabled.
    ''' </summary>
    Private Sub _palette_PaletteControl_CellSwappedEvent(ByVal Cell1_Idx As Integer, ByVal Cell2_Idx As Integer) Handles _palette.PaletteControl_CellSwappedEvent

        pbCurrentColor.BackColor = _palette.StartColor
        cmdRedo.Enabled = False

    End Sub

    Private Sub menuLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuLicense.Click

        ' Shown modally, so the palette form waits until the license dialog closes.
        Dim frm As New frmLicense(False)
        frm.ShowDialog()

    End Sub


    Private Sub frmPalette_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Shown fires after the form first appears, so the user starts with empty undo and redo
        ' histories.
        _palette.ClearUndo()
        _palette.ClearRedo()
    End Sub

    Private Sub menuCheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuCheckForUpdates.Click

        ' Process.Start hands the web address to the system's default handler; any failure only
        ' sets the status text.
        Try
            System.Diagnostics.Process.Start(WEB_PROGRAM)

        Catch ex As Exception
            tbStatus.Text = "Unable to connect."

        End Try
    End Sub

    Private Sub menuGettingStarted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuGettingStarted.Click

        Try
            ' Dir finds no match when the manual is missing from the startup folder, which takes
            ' the "not found" branch instead of letting Process.Start fail.
            If Dir(Application.StartupPath & "\" & NAME_MANUAL_PC) <> "" Then
                System.Diagnostics.Process.Start(Application.StartupPath & "\" & NAME_MANUAL_PC)
                tbStatus.Text = NAME_MANUAL_PC & " loaded."
            Else
                tbStatus.Text = NAME_MANUAL_PC & " file not found."
            End If

        Catch ex As Exception
            tbStatus.Text = "Unable to load : " & NAME_MANUAL_PC

        End Try
    End Sub

    ''' <summary>
    ''' Each call creates a separate ToolTip instance bound to the given control, as a balloon with
    ''' a title that appears after a 1000 ms hover.
    ''' </summary>
    Private Sub AddToolTips(ByVal ctrl As Control, ByVal title As String, ByVal txt As String)

        Dim tooltip As New ToolTip()
        tooltip.UseAnimation = True
        tooltip.UseFading = False
        tooltip.IsBalloon = True
        tooltip.InitialDelay = 1000
        tooltip.ToolTipTitle = title
        tooltip.SetToolTip(ctrl, txt)


    End Sub
    Private Sub menuTheme_Standard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuTheme_Standard.Click

        _activeSkin = Skin.Standard
        SetSkin(_activeSkin)

    End Sub

    Private Sub menuTheme_Black_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuTheme_Black.Click

        _activeSkin = Skin.Black
        SetSkin(_activeSkin)

    End Sub

End Class

''' <summary>
''' Draws its gradients on top of the base renderer's output, so each fill covers whatever the base
''' class painted in the same area.
''' </summary>
Public Class thisRenderer : Inherits ToolStripRenderer

    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)

        MyBase.OnRenderToolStripBackground(e)

        ' Vertical gradient running from yellow at the top of the strip's affected area to the
        ' strip's own BackColor at the bottom.
        Using linGrBrush As New System.Drawing.Drawing2D.LinearGradientBrush(e.AffectedBounds, Color.Yellow, e.BackColor, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(linGrBrush, e.AffectedBounds)
        End Using

    End Sub

    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)

        MyBase.OnRenderDropDownButtonBackground(e)

        ' The rectangle starts at Point.Empty because item graphics use item-local coordinates;
        ' the gradient runs from tomato at the top to the item's BackColor.
        Using linGrBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New Rectangle(Point.Empty, e.Item.Size), Color.Tomato, e.Item.BackColor, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(linGrBrush, New Rectangle(Point.Empty, e.Item.Size))
        End Using

    End Sub


End Class
