' Gives the undo, redo and generate buttons hover feedback: entering a button swaps in its
' pressed-look background image, and leaving undo or redo hands the image back to
' cmdUndoRedo_EnabledChanged.
Imports System
Imports System.IO 'stream & files
Imports System.Runtime.InteropServices 'for calling WinAPIs
Imports System.Drawing.Drawing2D

Partial Public Class frmPalette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers in this class can bind to their events with Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents _palette As LorvaFen.PaletteControl_new
    Private WithEvents sldC As ctlSlider
    Private WithEvents sldL As ctlSlider
            

    Private Sub cmdUndo_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUndo.MouseEnter
        cmdUndo.BackgroundImage = _imgBackDown
    End Sub

    Private Sub cmdRedo_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRedo.MouseEnter
        cmdRedo.BackgroundImage = _imgFwdDown
    End Sub

    Private Sub cmdUndoRedo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRedo.MouseLeave, cmdUndo.MouseLeave
        ' Both arguments are Nothing, so the called handler must not read sender or e.
        Call cmdUndoRedo_EnabledChanged(Nothing, Nothing)

    End Sub

    Private Sub cmdGenerate_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerate.MouseEnter
        cmdGenerate.BackgroundImage = _imgGenerateDown
    End Sub

#Region "MenuItems"

#End Region

End Class
