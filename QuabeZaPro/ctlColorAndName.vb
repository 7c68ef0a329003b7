''' <summary>
''' One entry of frmColorPicker's name list: a colour chip and the colour's name. A click raises
''' NameClicked and hovering raises NameMouseOver, each with the colour and its name.
''' </summary>
Public Class ctlColorAndName
    Inherits UserControl

    Public Event NameClicked(ByVal c As Color, ByVal n As String)
    Public Event NameMouseOver(ByVal c As Color, ByVal n As String)

    Private _color As Color
    Private _name As String
    Private WithEvents pnChip As New Panel With {.Location = New Point(2, 2), .Size = New Size(14, 14), .BorderStyle = BorderStyle.FixedSingle}
    Private WithEvents lbName As New Label With {.Location = New Point(20, 2), .AutoSize = True}

    Public Sub New(ByVal c As Color, ByVal n As String)
        _color = c
        _name = n
        pnChip.BackColor = c
        lbName.Text = n
        Me.Size = New Size(160, 18)
        Me.Controls.AddRange(New Control() {pnChip, lbName})
    End Sub

    Private Sub Clicked(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click, pnChip.Click, lbName.Click
        RaiseEvent NameClicked(_color, _name)
    End Sub

    Private Sub Hovered(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter, pnChip.MouseEnter, lbName.MouseEnter
        RaiseEvent NameMouseOver(_color, _name)
    End Sub
End Class
