' Shapes and decorates controls, with no shared state. ClipRoundCorners builds a rounded-rectangle
' GraphicsPath and assigns it as the control's Region, so drawing and mouse hits outside the
' outline are cut away. PaintPaletteBorder draws straight onto the control's surface, clearing it
' to white and then drawing one grey outer line and two lighter inner lines.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Friend Module modGUI

    Public Sub ClipRoundCorners(ByVal ctrlToResize As Control, ByVal newX As Integer, ByVal newY As Integer, _
                                                     ByVal newWidth As Integer, ByVal newHeight As Integer, ByVal CornerRadius As Integer)

        Dim path As New GraphicsPath(FillMode.Winding)

        Dim diameter = CornerRadius * 2

        path.StartFigure()
        ' A radius of zero or less falls back to a plain rectangle, because arcs built from a zero
        ' diameter would be empty.
        If CornerRadius > 0 Then
            ' The left and top arcs start one pixel outside the area. With newX=0, newY=0 and
            ' radius 5, the top-left arc sits in (-1,-1,10,10) and sweeps from 180 to 270 degrees.
            path.AddArc(New Rectangle(newX - 1, newY - 1, diameter, diameter), 180, 90)
            path.AddLine(newX + CornerRadius, newY, newX + newWidth - CornerRadius, newY)

            path.AddArc(New Rectangle(newX + newWidth - diameter, newY - 1, diameter, diameter), 270, 90)
            path.AddLine(newX + newWidth, newY + CornerRadius, newX + newWidth, newY + newHeight - CornerRadius)

            path.AddArc(New Rectangle(newX + newWidth - diameter, newY + newHeight - diameter, diameter, diameter), 0, 90)
            path.AddLine(newX + newWidth - CornerRadius, newY + newHeight, newX + CornerRadius, newY + newHeight)

            path.AddArc(New Rectangle(newX - 1, newY + newHeight - diameter, diameter, diameter), 90, 90)
            path.AddLine(newX, newY + newHeight - CornerRadius, newX, newY + CornerRadius)
        Else
            path.AddRectangle(New Rectangle(newX, newY, newWidth, newHeight))
        End If
        path.CloseFigure()
        ' The new Region replaces any earlier clipping on the control.
        ctrlToResize.Region = New Region(path)

    End Sub

    Public Sub PaintPaletteBorder(ByVal ctrl As Control, ByVal newX As Integer, ByVal newY As Integer, _
                                                     ByVal newWidth As Integer, ByVal newHeight As Integer)

        ' Drawing done through CreateGraphics is not kept by the control and is lost the next time
        ' the control repaints.
        Dim gPanel As Graphics = ctrl.CreateGraphics()

        gPanel.Clear(Color.White)

        Using outer As New Pen(Color.FromArgb(208, 208, 208), 1), inner As New Pen(Color.FromArgb(240, 240, 240), 1)
            ' DrawRectangle covers width+1 pixels, so subtracting 1, 3 and 5 keeps the three
            ' nested outlines inside the control.
            gPanel.DrawRectangle(outer, New Rectangle(newX, 0, newWidth - 1, newHeight - 1))
            gPanel.DrawRectangle(inner, New Rectangle(newX + 1, 1, newWidth - 3, newHeight - 3))
            gPanel.DrawRectangle(inner, New Rectangle(newX + 2, 2, newWidth - 5, newHeight - 5))
        End Using
        gPanel.Dispose()

    End Sub
End Module
