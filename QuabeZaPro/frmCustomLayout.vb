''' <summary>
''' Edits the rows, columns, cell size and gap of the custom layout. OK hands the values back through
''' the ByRef arguments of ShowDialog; Cancel leaves them as they were.
''' </summary>
Public Class frmCustomLayout
    Inherits Form

    ''' <summary>
    ''' These boxes are built anew on each ShowDialog call, seeded from the incoming values.
    ''' </summary>
    Private vBoxRows, vBoxCols, vBoxWidth, vBoxHeight, vBoxGap As ctlValueBox
    Private WithEvents cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .FlatStyle = FlatStyle.Flat}
    Private WithEvents cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .FlatStyle = FlatStyle.Flat}

    Public Overloads Function ShowDialog(ByVal cSkin As frmPalette.Skin, ByVal bgColor As Color, ByVal fColor As Color, ByRef rows As Integer, ByRef cols As Integer, ByRef cellWidth As Integer, ByRef cellHeight As Integer, ByRef gap As Integer) As DialogResult
        Me.Text = "Custom Layout"
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.BackColor = bgColor
        Me.ForeColor = fColor
        ' Ranges are 1 to 100 for rows and columns, 1 to 500 px for cell size, and 0 to 50 px for
        ' the gap, which alone may be zero.
        vBoxRows = New ctlValueBox(bgColor, fColor, "Rows", "", rows, 1, 100)
        vBoxCols = New ctlValueBox(bgColor, fColor, "Cols", "", cols, 1, 100)
        vBoxWidth = New ctlValueBox(bgColor, fColor, "W", "px", cellWidth, 1, 500)
        vBoxHeight = New ctlValueBox(bgColor, fColor, "H", "px", cellHeight, 1, 500)
        vBoxGap = New ctlValueBox(bgColor, fColor, "Gap", "px", gap, 0, 50)
        Dim boxes As ctlValueBox() = {vBoxRows, vBoxCols, vBoxWidth, vBoxHeight, vBoxGap}
        For i As Integer = 0 To boxes.Length - 1
            ' Boxes are stacked 24 px apart, so the fifth lands at y 106, above the buttons at
            ' 132.
            boxes(i).Location = New Point(10, 10 + i * 24)
            Me.Controls.Add(boxes(i))
        Next
        cmdOK.Location = New Point(10, 132)
        cmdCancel.Location = New Point(90, 132)
        Me.Controls.AddRange(New Control() {cmdOK, cmdCancel})
        ' Enter triggers OK and Esc triggers Cancel; each button's DialogResult closes the form
        ' with that result.
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        Me.ClientSize = New Size(175, 165)

        Dim result As DialogResult = MyBase.ShowDialog()
        ' Only OK writes the box values back to the caller's variables; any other result leaves
        ' them as passed in.
        If result = DialogResult.OK Then
            rows = vBoxRows.Value_Int
            cols = vBoxCols.Value_Int
            cellWidth = vBoxWidth.Value_Int
            cellHeight = vBoxHeight.Value_Int
            gap = vBoxGap.Value_Int
        End If
        Return result
    End Function
End Class
