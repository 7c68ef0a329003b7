Partial Public Class PaletteControl
    Public Event paletteControlEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event palettePreGenerateEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteGeneratedEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteNotifyEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteCellMovedEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteSelectCellEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteDoubleClickEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteLayoutChangeEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteDragDopEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteCellSwappedEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)

    Private _Firsts() As Integer = {8, 3, -1, -1, -1}

    ''' <summary>
    ''' Spacing between cells.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Gaps() As Integer = {0, 0, 1, 5, 1}
    Private _CellSize() As Size = {New Size(40, 40), New Size(80, 100), New Size(17, 17), New Size(25, 25), New Size(30, 30)}


    Private _customM As Integer = 10
    Private _customN As Integer = 10
    Private _slimM As Integer = 17
    Private _slimN As Integer = 5
    Private _hugeM As Integer = 17
    Private _hugeN As Integer = 30


    Private _Current As Cell
    Private _CurrentIdx As Integer

    Private _Cells As New CellList

    Private _PaletteRect As Rectangle
    Private n As Integer
    Private m As Integer
    Private _Style As PaletteStyle = PaletteStyle.Patch16
    Private _dL As Integer = 50
    Private _dC As Integer = 50

    Private _Lightness As Integer = 50
    Private _Chroma As Integer = 50

    Private _clicked As Point
    Private _MouseHold As Boolean = False
    Private _StartP As Point
    Private _EndP As Point

    Private _customLayoutChangedFlag As Boolean = False
    Private _ctrlPressed As Boolean = False

    ''' <summary>
    ''' Contains the history of the palette. Undo: pop!
    ''' </summary>
    ''' <remarks></remarks>
    Private _history As New ArrayList
    Private _maxHistory As Integer = 20


    ''' <summary>
    ''' Initializes a new instance of PaletteControl class.
    ''' </summary>
    ''' <param name="startStyle">
    ''' PaletteStyle type. Suggested: Patch16.
    ''' </param>
    ''' <param name="startColor">
    ''' Color to select. Suggested: Color.White
    ''' </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal startStyle As PaletteStyle, ByVal startColor As Color)
        MyBase.New()
        'Design time controls init
        Me.InitializeComponent()
        Me._Style = startStyle

        Me.MakePalette()
        Me.pColor = startColor
        Me.GenerateColors()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the PaletteControl class using an existing PaletteControl.
    ''' </summary>
    ''' <param name="palette"></param>
    ''' <remarks>Note: This only copies color, not all properties.</remarks>
    Public Sub New(ByVal palette As PaletteControl)
        MyBase.New()
        InitializeComponent()
        Me._Style = palette.Style
        Me.MakePalette()
        Me.SelectFirstCell()

        Me.pColor = palette.pColor

    End Sub


    ''' <summary>
    ''' Returs the color at x,y coordinate of the control.
    ''' </summary>
    ''' <param name="x">X coordinate to look</param>
    ''' <param name="y">Y coordinate to look</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property mouseOverColor(ByVal x As Integer, ByVal y As Integer) As Color
        Get
            Dim p As Point = New Point(x, y)
            Dim c As Cell
            For Each c In Me._Cells.Values
                If c.Rect.Contains(p) Then
                    Return c.cColor
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the layout style of the palette.
    ''' </summary>
    ''' <value>PaletteStyle type property.</value>
    ''' <returns>PaletteStyle type.</returns>
    ''' <remarks></remarks>
    Public Property Style() As PaletteStyle
        Get
            Return Me._Style
        End Get
        Set(ByVal Value As PaletteStyle)
            If (Me._Style <> Value) Then
                Me._Style = Value
                RaiseEvent paletteLayoutChangeEvent(Nothing, Nothing)
            End If
            If Me._Style = PaletteStyle.CustomMxN And Me._customLayoutChangedFlag Then
                RaiseEvent paletteLayoutChangeEvent(Nothing, Nothing)
                Me._customLayoutChangedFlag = False
            End If

            Me.MakePalette()
            Me.Repaint()
        End Set
    End Property

    ''' <summary>
    ''' Returns or sets the palette control selected color. 
    ''' </summary>
    ''' <value>A System.Drawing.Color object.</value>
    ''' <remarks>
    ''' Can be set to change the selected color. This will trigger a repaint, but will not invoke any event.
    ''' </remarks>
    Public Property pColor() As Color
        Get
            If Me._Current Is Nothing Then
                Me._Current = New Cell(Color.FromArgb(128, 128, 255), New Rectangle(0, 0, 0, 0), 0)
            End If
            Return Me._Current.cColor
        End Get
        Set(ByVal Value As Color)
            If Me._Current Is Nothing Then
                Me._Current = New Cell(Color.FromArgb(128, 128, 255), New Rectangle(0, 0, 0, 0), 0)
            End If
            Me._Current.cColor = Color.FromArgb(Value.ToArgb)
            Me.Repaint()
        End Set
    End Property

    ''' <summary>
    ''' Returns the HEX value of the selected color. Read only.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property pColor_HEX() As String
        Get
            Dim g As New LorvaFen
            Return g.RGBtoHEX(Me._Current.cColor.R, Me._Current.cColor.G, Me._Current.cColor.B)
        End Get
    End Property

    ''' <summary>
    ''' Returns or sets the Lightness step of the palette. 
    ''' </summary>
    ''' <value>An Integer representing Lightness steps.</value>
    ''' <returns>An Integer.</returns>
    ''' <remarks></remarks>
    Public Property dL() As Integer
        Get
            Return Me._dL
        End Get
        Set(ByVal Value As Integer)
            Me._dL = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns or sets the Hue step of the palette.
    ''' </summary>
    ''' <value>An Integer representing Hue steps</value>
    ''' <returns>An Integer.</returns>
    ''' <remarks></remarks>
    Public Property dC() As Integer
        Get
            Return Me._dC
        End Get
        Set(ByVal Value As Integer)
            Me._dC = Value
        End Set
    End Property

    Public Property Lightness() As Integer
        Get
            Return Me._Lightness
        End Get
        Set(ByVal Value As Integer)
            Me._Lightness = Value
        End Set
    End Property

    Public Property Chroma() As Integer
        Get
            Return Me._Chroma
        End Get
        Set(ByVal Value As Integer)
            Me._Chroma = Value
        End Set
    End Property

    Public Property CellSize() As Size
        Get
            Return Me._CellSize(3)
        End Get
        Set(ByVal Value As Size)
            Me._CellSize(3) = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    Public Property Gaps() As Integer
        Get
            Return Me._Gaps(3)
        End Get
        Set(ByVal Value As Integer)
            Me._Gaps(3) = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    Public Property CellsRow() As Integer
        Get
            Return Me._customM
        End Get
        Set(ByVal Value As Integer)
            Me._customM = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    Public Property CellsColumn() As Integer
        Get
            Return Me._customN
        End Get
        Set(ByVal Value As Integer)
            Me._customN = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    Public Property Current() As Cell
        Get
            Return Me._Current
        End Get
        Set(ByVal value As Cell)
            Me._Current = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of this control
    ''' </summary>
    ''' <returns>A copy of the control</returns>
    ''' <remarks></remarks>
    Public Function Clone() As PaletteControl
        Dim p As New PaletteControl(Me.Style, Me.pColor)
        p._Cells = Me._Cells.Clone()
        Return p
    End Function

    ''' <summary>
    ''' Locks all the cells.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub lockAll()
        Dim i As Integer
        For i = 0 To _Cells.Count - 1
            _Cells.GetCell(i).islocked = True
        Next
        Repaint()
    End Sub

    ''' <summary>
    ''' Unlocks all the cells
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub unlockAll()
        Dim i As Integer
        For i = 0 To _Cells.Count - 1
            _Cells.GetCell(i).islocked = False
        Next
        Repaint()
    End Sub

    ''' <summary>
    ''' Sets the first cell to be selected.
    ''' </summary>
    ''' <param name="idx">The cell to be selected.</param>
    ''' <remarks></remarks>
    Public Sub setFirstCell(ByVal idx As Integer)
        _Firsts(Me.Style) = idx
    End Sub

    ''' <summary>
    ''' Generates the colors at <see cref="dL">dL</see> and <see cref="dC">dC</see> steps.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GenerateColors()
        Dim i As Integer
        Dim CenterColor As Color = Me.pColor
        Dim globalargs As paletteControlEventArgs
        globalargs = New paletteControlEventArgs(Me._Current.cColor)
        Dim CanGen As Boolean = True

        'Generate colors checking for locked.
        RaiseEvent palettePreGenerateEvent(Nothing, globalargs)
        For i = 0 To _Cells.Count - 1
            If _Cells.GetCell(i).islocked = False Then
                CanGen = False
            End If
        Next
        If CanGen Then
            Exit Sub
        End If

        Me._Cells = New LorvaFen().GenerateColor(Me._Current.cColor, _dL, _dC, Me._Cells, Me._Lightness, Me._Chroma)
        If Me.Style = PaletteStyle.CustomMxN Or Me.Style = PaletteStyle.Slim Or Me.Style = PaletteStyle.Huge Then
            Me._Cells.SetColor(Me._CurrentIdx, CenterColor)

            Me.SelectCell(Me._Cells.GetCell(Me._CurrentIdx))

        Else
            Me._Cells.SetColor(Me._Firsts(_Style), CenterColor)
            Me.SelectFirstCell()
        End If
        RaiseEvent paletteGeneratedEvent(Nothing, globalargs)
    End Sub

    Private Sub SelectCell(ByVal c As Cell)
        If c Is Nothing Then
            Exit Sub
        End If
        Dim MyArgs As paletteControlEventArgs = New paletteControlEventArgs(c.cColor)

        Me._Current = c.clone
        Dim i As Integer
        For i = 0 To Me._Cells.Count - 1
            If Me._Cells.GetCell(i).rect.location = Me._Current.Rect.Location Then
                Me._CurrentIdx = i
            End If

        Next
        RaiseEvent paletteSelectCellEvent(Nothing, MyArgs)
    End Sub

    ''' <summary>
    ''' Selects the first cell of the palette, which sets the <c>Current</c> property and triggers the <see cref="paletteSelectCellEvent">paletteSelectCellEvent</see>.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectFirstCell()
        If Me._Firsts(Me._Style) < 0 Then
            SelectCell(Me._Cells.GetCell(Me._CurrentIdx))
        Else
            Me.SelectCell(Me._Cells.GetCell(Me._Firsts(Me._Style)))
        End If
    End Sub

    ''' <summary>
    ''' Locks or unlocks a cell, if locked the cell will not be generated by the <c>GenerateColor</c>.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function lockCurrent() As Boolean
        If Me._Current Is Nothing Then
            Exit Function
        End If
        System.Console.WriteLine("Lock/Unlock " & Me._Current.index)

        Dim c As Cell = Me._Cells.GetCell(Me._Current.index)
        If c.index = _Firsts(Me.Style) Then
            Exit Function
        End If
        c.isLocked = Not (c.isLocked)

    End Function

    ''' <summary>
    ''' Redraws the palette at the new size layour, keeping colors if possible.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub redrawPalette()
        'Saves the cells
        Dim CellList As CellList = Me._Cells
        Dim cnt As Integer
        cnt = CellList.Count

        Me.MakePalette()
        If Me._Cells.Count < cnt Then
            cnt = Me._Cells.Count
        End If

        Me.pColor = Me._Current.cColor

        Dim i As Integer
        Dim a As Cell

        'Creates CellList of the same color at the matched index. Leave extra color if any.
        For i = 0 To cnt - 1
            a = Me._Cells.GetCell(i)
            a.Cname = CellList.GetCell(i).Cname
            a.cColor = CellList.GetCell(i).cColor
            a.isLocked = CellList.GetCell(i).isLocked
            a = Nothing
        Next
        Me.Repaint()
    End Sub

    ''' <summary>
    ''' Builds the cells of the current style, keyed by location and indexed 0..Count-1, and sizes
    ''' the control to them. Existing colours are kept where the count allows.
    ''' </summary>
    ''' <remarks>Patch16 and Patch4 follow PaletteControl_new's 400x300 patches.</remarks>
    Private Sub MakePalette()
        Dim old As CellList = Me._Cells
        Dim rects As New ArrayList
        Dim rows As Integer = -1, cols As Integer = 1
        Select Case Me._Style
            Case PaletteStyle.Patch16
                Dim x As Integer() = {0, 100, 140, 180, 220, 260, 300, 0, 100, 300, 0, 100, 140, 180, 220, 260, 300}
                Dim w As Integer() = {100, 40, 40, 40, 40, 40, 100, 100, 200, 100, 100, 40, 40, 40, 40, 40, 100}
                For i As Integer = 0 To 16
                    rects.Add(New Rectangle(x(i), If(i < 7, 0, If(i < 10, 100, 200)), w(i), 100))
                Next
            Case PaletteStyle.Patch4
                rects.AddRange(New Rectangle() {New Rectangle(0, 0, 160, 300), New Rectangle(160, 0, 80, 90), _
                    New Rectangle(240, 0, 160, 300), New Rectangle(80, 90, 240, 120), New Rectangle(160, 210, 80, 90)})
            Case PaletteStyle.Slim
                rows = _slimM : cols = _slimN
            Case PaletteStyle.CustomMxN
                rows = _customM : cols = _customN
            Case Else
                rows = _hugeM : cols = _hugeN
        End Select
        Dim sz As Size = Me._CellSize(Me._Style)
        Dim gap As Integer = Me._Gaps(Me._Style)
        For i As Integer = 0 To rows * cols - 1
            rects.Add(New Rectangle((i Mod cols) * (sz.Width + gap), (i \ cols) * (sz.Height + gap), sz.Width, sz.Height))
        Next

        Me._Cells = New CellList
        Dim bounds As Rectangle
        For i As Integer = 0 To rects.Count - 1
            Dim c As New Cell(Color.White, rects(i), i)
            If i < old.Count Then c.cColor = old.GetCell(i).cColor
            If rows > 0 Then
                c.row = i \ cols
                c.col = i Mod cols
            End If
            Me._Cells.Add(c.Rect.Location.ToString(), c)
            bounds = Rectangle.Union(bounds, c.Rect)
        Next
        Me.Size = New Size(bounds.Right, bounds.Bottom)
    End Sub

    ''' <summary>
    ''' Repaints the control.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Repaint() As Graphics
        Using g As Graphics = Me.CreateGraphics, gImage As Graphics = Me.CreateGraphics
            Return Me.Repaint(g)
        End Using
    End Function

    ''' <summary>
    ''' Repaints the control using a given graphic.
    ''' </summary>
    ''' <param name="g">Graphic to use for repainting.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Repaint(ByVal g As Graphics) As Graphics
        For Each k As String In Me._Cells.Keys
            Dim c As Cell = Me._Cells.Item(k)
            Using b As New SolidBrush(c.cColor)
                g.FillRectangle(b, c.Rect)
            End Using
        Next

        'Draw the current color selection border
        If Me._Current IsNot Nothing Then
            Dim r As Rectangle = Me._Current.Rect
            Dim co As Color = Me._Current.cColor
            Dim r1, g1, b1, c As Integer

            r1 = co.R
            g1 = co.G
            b1 = co.B
            c = 0
            If r1 > Int(255 / 2) Then
                c += 1
            End If
            If g1 > Int(255 / 2) Then
                c += 1
            End If
            If b1 > Int(255 / 2) Then
                c += 1
            End If

            If c >= 2 Then
                r1 = CInt(r1 * 2 / 3)
                g1 = CInt(g1 * 2 / 3)
                b1 = CInt(b1 * 2 / 3)
            Else
                r1 = CInt(r1 + ((255 - r1) / 2))
                g1 = CInt(g1 + ((255 - g1) / 2))
                b1 = CInt(b1 + ((255 - b1) / 2))
            End If


            Dim p As Pen = New Pen(Color.FromArgb(r1, g1, b1), 2)

            'Patch4 border highlights
            If Me._Style = PaletteStyle.Patch4 Then
                Select Case Me._Current.index
                    'Make a square around the left cell
                    Case 0
                        g.DrawLine(p, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(p, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, 90)

                        g.DrawLine(p, 80, 89, 160, 89)
                        g.DrawLine(p, 79, 88, 79, 212)
                        g.DrawLine(p, 80, 211, 160, 211)

                        g.DrawLine(p, r.Right - 1, 210, r.Right - 1, r.Bottom)

                    Case 1
                        g.DrawLine(p, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(p, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom)

                    Case 2
                        g.DrawLine(p, r.Left + 1, r.Top + 1, r.Left + 1, 90)

                        g.DrawLine(p, r.Left, 89, 322, 89)
                        g.DrawLine(p, 321, 89, 321, 211)
                        g.DrawLine(p, r.Left, 211, 322, 211)

                        g.DrawLine(p, r.Left + 1, 211, r.Left + 1, r.Bottom)

                        g.DrawLine(p, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom)

                    Case 3
                        g.DrawLine(p, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(p, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
                    Case 4
                        g.DrawLine(p, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(p, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
                End Select

            Else
                g.DrawLine(p, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                g.DrawLine(p, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
            End If
        End If

        'Draw the lock points
        Dim ri, gi, bi, min As Integer
        Dim pi As Pen
        Dim rec As Rectangle
        Dim ci As Color
        For Each v In Me._Cells.Values
            Dim aCell As Cell = CType(v, Cell)
            ci = aCell.cColor

            ri = ci.R
            gi = ci.G
            bi = ci.B
            min = ri

            If gi < min Then min = gi
            If bi < min Then min = bi

            If min >= Int(255 / 2) Then
                min = 0
            Else
                min = 255
            End If
            pi = New Pen(Color.FromArgb(min, min, min), 1)

            If aCell.isLocked Then
                rec = aCell.Rect

                If Me._Style = PaletteStyle.Slim Then
                    rec.Height = 4
                    rec.Width = 4

                    rec.X = aCell.Rect.X + Int((aCell.Rect.Width) / 2) - Int((rec.Width) / 2)
                    rec.Y = aCell.Rect.Y + Int((aCell.Rect.Height) / 2) - Int((rec.Height) / 2)

                Else
                    If Me._Style = PaletteStyle.Patch4 Then
                        rec.Height = 8
                        rec.Width = 8
                        Select Case aCell.index
                            Case 0
                                rec.X = aCell.Rect.X + Int((aCell.Rect.Width) / 3) - Int((rec.Width) / 2)
                                rec.Y = aCell.Rect.Y + Int((aCell.Rect.Height) / 2) - Int((rec.Height) / 2)
                            Case 1
                                rec.X = aCell.Rect.X + Int((aCell.Rect.Width) / 2) - Int((rec.Width) / 2)
                                rec.Y = aCell.Rect.Y + Int((aCell.Rect.Height) / 2) - Int((rec.Height) / 2)
                            Case 2
                                rec.X = aCell.Rect.X + Int((aCell.Rect.Width * 2) / 3) - Int((rec.Width) / 2)
                                rec.Y = aCell.Rect.Y + Int((aCell.Rect.Height) / 2) - Int((rec.Height) / 2)
                            Case 3
                                rec.X = aCell.Rect.X + Int((aCell.Rect.Width) / 2) - Int((rec.Width) / 2)
                                rec.Y = aCell.Rect.Y + Int((aCell.Rect.Height) / 2) - Int((rec.Height) / 2)
                            Case 4
                                rec.X = aCell.Rect.X + Int((aCell.Rect.Width) / 2) - Int((rec.Width) / 2)
                                rec.Y = aCell.Rect.Y + Int((aCell.Rect.Height) / 2) - Int((rec.Height) / 2)
                        End Select
                    Else
                        rec.Height = 8
                        rec.Width = 8
                        rec.X = aCell.Rect.X + Int((aCell.Rect.Width) / 2) - Int((rec.Width) / 2)
                        rec.Y = aCell.Rect.Y + Int((aCell.Rect.Height) / 2) - Int((rec.Height) / 2)
                    End If
                End If
                g.DrawEllipse(pi, rec)
            End If
            pi.Dispose()
        Next
        Return g
    End Function

    Private Sub PaletteControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        If Me._ctrlPressed Then
            Exit Sub
        End If
        Dim me1 As MouseEventArgs = e

        If me1.Button = Windows.Forms.MouseButtons.Right Then

        ElseIf me1.Button = Windows.Forms.MouseButtons.Left Then

            Dim myArgs As paletteControlEventArgs
            myArgs = New paletteControlEventArgs(Me._Current.cColor)
            RaiseEvent paletteDoubleClickEvent(Nothing, myArgs)
            Me.GenerateColors()
        End If
    End Sub

    Private Sub PaletteControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.Repaint()
    End Sub

    Private Sub PaletteControl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim idx1, idx2, n, m As Integer
        Dim c, c2, c1 As Cell
        If e.Control = False Then
            Me._ctrlPressed = False
        End If
        If Me._Style = PaletteStyle.Patch16 Or Me._Style = PaletteStyle.Patch4 Then
            Exit Sub
        End If
        c = Me._Current

        Select Case Me._Style
            Case PaletteStyle.CustomMxN
                n = Me._customN
                m = Me._customM
            Case PaletteStyle.Slim
                n = Me._slimN
                m = Me._slimM
            Case PaletteStyle.Huge
                n = Me._hugeN
                m = Me._hugeM
            Case Else
                Exit Sub
        End Select
        Dim i As Integer
        Select Case e.KeyData
            Case Keys.Up
                If c.row = 0 Then
                    Exit Sub
                End If

                idx1 = c.index
                For i = 0 To n - 1
                    swapCells(Me._Cells.GetCell(idx1), Me._Cells.GetCell(idx1 - 1))
                    idx1 -= 1
                Next
                SelectCell(Me.Cells.GetCell(c.index - n))

            Case Keys.Down
                If c.row = m - 1 Then
                    Exit Sub
                End If
                idx2 = c.index
                For i = 0 To n - 1
                    swapCells(Me._Cells.GetCell(idx2), Me._Cells.GetCell(idx2 + 1))
                    idx2 += 1
                Next
                SelectCell(Me.Cells.GetCell(c.index + n))


            Case Keys.Left
                If c.col = 0 And c.row = 0 Then
                    Exit Sub
                End If
                If c.col = 0 Then
                    swapCells(Me._Cells.GetCell(c.row - 1, n - 1), Me._Cells.GetCell(c.row, c.col))
                    SelectCell(Me._Cells.GetCell(c.row - 1, n - 1))
                Else
                    swapCells(Me._Cells.GetCell(c.row, c.col - 1), Me._Cells.GetCell(c.row, c.col))
                    SelectCell(Me._Cells.GetCell(c.row, c.col - 1))
                End If

            Case Keys.Right
                If c.col = n - 1 And c.row = m - 1 Then
                    Exit Sub
                End If
                If c.col = n - 1 Then
                    swapCells(Me._Cells.GetCell(c.row + 1, 0), Me._Cells.GetCell(c.row, c.col))
                    SelectCell(Me._Cells.GetCell(c.row + 1, 0))

                Else
                    swapCells(Me._Cells.GetCell(c.row, c.col + 1), Me._Cells.GetCell(c.row, c.col))
                    SelectCell(Me._Cells.GetCell(c.row, c.col + 1))
                End If
            Case Else
                Exit Sub
        End Select
        'Overkill but work
        Me.Repaint()

    End Sub

    Public Sub swapCells(ByRef c1 As Cell, ByRef c2 As Cell)

        If c1.Rect.Location.ToString = c2.Rect.Location.ToString Then
            Exit Sub
        End If
        Dim c As Cell = c1.clone
        Dim cc As Cell = c2.clone
        With c
            .Rect = c2.Rect
            .row = c2.row
            .col = c2.col
            .index = c2.index
        End With

        With cc
            .Rect = c1.Rect
            .row = c1.row
            .col = c1.col
            .index = c1.index
        End With

        c1 = c
        c2 = cc

        With Me._Cells
            .Remove(c.Rect.Location.ToString)
            .Remove(cc.Rect.Location.ToString)
            .Add(c.Rect.Location.ToString, c)
            .Add(cc.Rect.Location.ToString, cc)
        End With
        RaiseEvent paletteCellMovedEvent(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Saves the palette to file using Binary Serialization.
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function saveToFile(ByVal filename As String) As Boolean
        If filename = "" Then
            Exit Function
        End If
        Dim s1 As New System.IO.FileStream(filename, IO.FileMode.Create)

        Dim f1 As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim h As New Hashtable
        Dim c As Cell
        For Each c In Me._Cells.Values
            h.Add(c.Rect.Location.ToString, c)
        Next
        h.Add("layout", Me.Style)
        h.Add("dC", Me.dC)
        h.Add("dL", Me.dL)
        h.Add("rows", Me.CellsRow)
        h.Add("cols", Me.CellsColumn)
        h.Add("gap", Me.Gaps)
        h.Add("size", Me.CellSize)
        f1.Serialize(s1, h)
        s1.Close()
        Return True
    End Function

    ''' <summary>
    ''' Loads the control from file using Binary Serialization.
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function loadFromFile(ByVal filename As String) As Boolean
        If Dir(filename) = "" Or filename = "" Then
            MsgBox("File not found!", MsgBoxStyle.Critical)
            Return False
        End If

        Dim s1 As New System.IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
        Dim f1 As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New PaletteFileBinder}
        Dim h As New Hashtable
        Try
            'NOTE : The deserialization will only load objects with the same name/namespace of the current assembly.
            'Loading with an older complied assembly (for example, 1.6.2) on the infamous Class already Imported Error.
            h = f1.Deserialize(s1)
        Catch ex As Exception
            MsgBox("Error deserializating." & Chr(13) & ex.ToString)
            s1.Close()
            Return False
        End Try

        s1.Close()

        Me.Style = h.Item("layout")
        If h.Contains("dL") And h.Contains("dC") Then
            Me._dC = h.Item("dC")
            Me._dL = h.Item("dL")
        End If

        If Me.Style = PaletteStyle.CustomMxN Then
            If h.Contains("size") Then Me.CellSize = h.Item("size")

            If h.Contains("rows") Then Me.CellsRow = h.Item("rows")
            If h.Contains("cols") Then Me.CellsColumn = h.Item("cols")
            If h.Contains("gap") Then Me.Gaps = h.Item("gap")
            '> Custom layout will fire the event.
            '> Custom parameter must be loaded BEFORE loading the cells.
        End If

        Me._Cells = New CellList
        Try
            For Each obj In h.Values
                If obj.GetType.ToString = "LorvaFen.Cell" Then
                    Me._Cells.Add(obj.Rect.Location.ToString, obj)
                    'Cell go by Location and must be modified to go by RowIDX.
                End If
            Next
            If Me._Firsts(Me.Style) >= 0 Then
                Me.pColor = Me._Cells.GetCell(Me._Firsts(Me.Style)).ccolor
            End If
            Return True
        Catch ex As Exception
            MsgBox("Error Re-creating Cell List." & Chr(13) & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lets a palette file name only the types that saveToFile writes, so loading a file can't
    ''' create any other object.
    ''' </summary>
    Private Class PaletteFileBinder : Inherits System.Runtime.Serialization.SerializationBinder
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName)
            If t IsNot Nothing AndAlso (t.IsPrimitive Or Array.IndexOf(New Type() {GetType(String), GetType(Hashtable), GetType(Cell), GetType(PaletteStyle), GetType(Color), GetType(Rectangle), GetType(Size)}, t) >= 0) Then Return t
            Throw New System.Runtime.Serialization.SerializationException("Not a palette file type: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Returs or sets the cells of the palette.
    ''' </summary>
    ''' <value>A <c>CellList</c> type property.</value>
    ''' <returns>A <c>CellList</c> type property.</returns>
    ''' <remarks></remarks>
    Public Property Cells() As CellList
        Get
            Return Me._Cells
        End Get
        Set(ByVal Value As CellList)
            Me._Cells = Value
        End Set
    End Property

    ''' <summary>
    ''' Saves the palette to an image file. 
    ''' </summary>
    ''' <param name="out">Output filename.</param>
    ''' <param name="format">Image format.</param>
    ''' <remarks></remarks>
    Public Sub saveAsImage(ByVal out As String, ByVal format As System.Drawing.Imaging.ImageFormat)
        Dim bmp As New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        Dim current As Cell = Me._Current

        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.White)
        Me._Current = Nothing
        Me.Repaint(g)
        g.Dispose()

        bmp.Save(out, format)
        Me._Current = current
        bmp.Dispose()
    End Sub


    ''' <summary>
    ''' Export the palette to a Rhinoceros3D palette file.
    ''' </summary>
    ''' <param name="path"></param>
    ''' <param name="name"></param>
    ''' <remarks></remarks>
    Public Sub toRhino3Palette(ByVal path As String, ByVal name As String)
        If path = "" Then
            MsgBox("Unable to write into Rhino palette. Empty file name!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Me._Cells.Count <= 0 Then
            MsgBox("No colors to save. Terminating operation.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim idx As Integer = 0
        System.Console.WriteLine("Exporting into file " & path)

        Dim line As String
        IO.File.Delete(path)
        For Each c As Cell In Me._Cells.Values
            line = name & "_" & idx & "," & c.cColor.R & "," & c.cColor.G & "," & c.cColor.B & Environment.NewLine
            Console.WriteLine("Exporting ... " & line)
            IO.File.AppendAllText(path, line)
            idx += 1
        Next

    End Sub

    ''' <summary>
    ''' SolidWorks .sldcolorswatch export
    ''' </summary>
    ''' <param name="path"></param>
    ''' <remarks>XML-based file.</remarks>
    Public Sub toSWPalette(ByVal path As String, ByVal name As String)
        Dim optAmb As String = Decimal.Round(1, 6).ToString
        Dim optTran As String = Decimal.Round(0, 6).ToString
        Dim optDif As String = Decimal.Round(1, 6).ToString
        Dim optSpe As String = Decimal.Round(1, 6).ToString
        Dim optShi As String = Decimal.Round(0.3D, 6).ToString
        Dim optEmi As String = Decimal.Round(0, 6).ToString

        MsgBox("SolidWorks palette must contain 40 colors exactly. Only the 1st 40 colors will be written, if less than 40 colors then some colors will be repeated.", MsgBoxStyle.Exclamation)

        Dim line As String
        line = "<?xml version=""1.0""?>" & Environment.NewLine
        IO.File.WriteAllText(path, line)

        line = "<ColorSwatch xmlns=""http://www.solidworks.com/sldcolorswatch"" DisplayName =""" & name & """>" & Environment.NewLine
        IO.File.AppendAllText(path, line)

        Dim i, idx As Integer
        idx = 1
        Do
            i = (idx - 1) Mod Me._Cells.Count
            line = "    <Color RGB=""" & CType(Me._Cells.GetCell(i), Cell).getColorHexRGB() & """>" & Environment.NewLine
            IO.File.AppendAllText(path, line)
            line = "        <Optical Ambient=""" & optAmb & """ Transparency=""" & optTran & """ Diffuse=""" & optDif & """ Specularity=""" & optSpe & """ Shininess=""" & optShi & """ Emission=""" & optEmi & """/>" & Environment.NewLine
            IO.File.AppendAllText(path, line)
            line = "    </Color>" & Environment.NewLine
            IO.File.AppendAllText(path, line)
            idx += 1
        Loop Until idx > 40
        line = "</ColorSwatch>" & Environment.NewLine
        IO.File.AppendAllText(path, line)

    End Sub

    ''' <summary>
    ''' Export the palette to Adobe Color File - this can be used with Photoshop, Illustrator and Flash.
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Public Sub toACO(ByVal fileName As String)

        Dim byteCode As Short
        Dim vFile As Integer = FreeFile()
        IO.File.Delete(fileName)
        FileOpen(vFile, fileName, OpenMode.Binary)

        'Write the Color File Version Number:
        Dim i As Integer = 1

        'make the 2 bytes variable. We have 10 to 65,535 entries. Reverse from type long, to short!
        Dim j As Integer


        'Here we go, write out the Version Number.
        FilePut(vFile, FlipWord(i))
        j = Me._Cells.Count
        'Write the Number of Colors:
        FilePut(vFile, FlipWord(j))

        'now increment through the Color Values:
        For i = 0 To j - 1
            'we must write the Tag, RGB then space:
            'Remember to complete each line with a Trailing zero byte value
            'Tag as 2 bytes: We are tagging a Color, not changing ColorSpace:
            byteCode = 0
            'add our tag to our saved file:
            FilePut(vFile, byteCode)

            'We have true RGB values 0-255, and we want two of them, so
            'save the highest byte of the 2 byte value (always High Byte=Low Byte):
            'The 0-255 value is now upconverted to 0-xff00 hex
            byteCode = Me._Cells.GetCell(i).cColor.R
            'now convert to the lowest 256, accomodating BigEndian Write:
            FilePut(vFile, CShort((CShort(byteCode << 8) Or byteCode)))
            byteCode = Me._Cells.GetCell(i).cColor.G
            FilePut(vFile, CShort((CShort(byteCode << 8) Or byteCode)))
            byteCode = Me._Cells.GetCell(i).cColor.B
            FilePut(vFile, CShort((CShort(byteCode << 8) Or byteCode)))
            byteCode = 0
            FilePut(vFile, byteCode)
        Next

        'Here we write out the Version Number.
        i = 2
        FilePut(vFile, FlipWord(i))
        'Write the Number of Colors:
        FilePut(vFile, FlipWord(j))


        'now increment through the Color Values:
        'Note that we append a Color Name for all ver. 2 entries.
        For i = 0 To j - 1
            'we must write the Tag, RGB, then space:
            'We must complete each line with a Trailing byte value
            'Tag as 2 bytes: we tag RGB, not change ColorSpace:
            byteCode = 0
            FilePut(vFile, byteCode)
            'We have true RGB values 0-255, and we want two bytes, 0-65535
            'Save the highest byte of the 2 byte value (always High Byte=Low Byte)
            'the 0-255 value is now upconverted to 0-xff00 hex
            byteCode = Me._Cells.GetCell(i).cColor.R
            'now convert to the lowest 256, accomodating BigEndian Write:
            FilePut(vFile, CShort((CShort(byteCode << 8) Or byteCode)))
            byteCode = Me._Cells.GetCell(i).cColor.G
            FilePut(vFile, CShort((CShort(byteCode << 8) Or byteCode)))
            byteCode = Me._Cells.GetCell(i).cColor.B
            FilePut(vFile, CShort((CShort(byteCode << 8) Or byteCode)))
            byteCode = 0
            FilePut(vFile, byteCode)
            'Here we complete the byte duet (trailing zero) before the color name:
            FilePut(vFile, byteCode)
            'now add the color name:
            Dim strPut As Char() = Me._Cells.GetCell(i).Cname.ToCharArray()
            FilePut(vFile, FlipWord(Me._Cells.GetCell(i).Cname.Length + 1))
            FilePut(vFile, System.Text.Encoding.BigEndianUnicode.GetBytes(strPut))
            FilePut(vFile, byteCode)
        Next i
        FileClose(vFile)
    End Sub

    Private Function FlipWord(ByVal inWord As Integer) As Short

        FlipWord = BitConverter.ToInt16(BitConverter.GetBytes((inWord And &HFF) * &H100 Or ((inWord And &HFF00) \ &H100 And &HFF)), 0)

    End Function

    Private Sub HSVtoRGB(ByVal h As Integer, ByVal s As Integer, ByVal v As Integer, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)
        If s = 0 Then
            r = v
            g = v
            b = v
        End If
    End Sub

    Private Sub PaletteControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Me._MouseHold Then
            'add a little indicator for dragging and dropping.

            Dim r, ri As Rectangle
            Dim c, p As Color

            r = New Rectangle(e.X, e.Y, 2, 2)
            ri = New Rectangle(e.X, e.Y, 1, 1)
            Dim g As Graphics = Me.CreateGraphics

            c = Color.White
            p = Color.Gray
            Using bc As New SolidBrush(c), bp As New SolidBrush(p)
                g.FillRectangle(bc, r)
                g.FillRectangle(bp, ri)
            End Using
            g.Dispose()
        End If
    End Sub

    Private Sub PaletteControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Me._ctrlPressed Or e.Button = Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        Dim found As Boolean = False

        'Check that you have clicked on a cell.
        For Each c As Cell In Me._Cells.Values
            If c.Rect.Contains(e.Location) Then
                found = True
                Exit For
            End If
        Next
        If Not found Then
            Exit Sub
        End If
        Me._MouseHold = True
        Me._StartP = e.Location

        'Refocus on the control, instead of trackbar, addcolor or primary color.
        Me.Focus()
    End Sub

    Private Sub PaletteControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Me._ctrlPressed Or e.Button = Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Not Me._MouseHold Then
                Exit Sub
            End If
            If e.X < 0 Or e.Y < 0 Or e.X > Me.Width Or e.Y > Me.Height Then
                Me.Refresh()
                Me._MouseHold = False
                Exit Sub
            End If
            Dim found As Boolean = False
            For Each c As Cell In Me._Cells.Values
                If c.Rect.Contains(e.Location) Then
                    found = True
                    Exit For
                End If
            Next
            If Not found Then
                Me.Refresh()
                Me._MouseHold = False
                Exit Sub
            End If

            Me._MouseHold = False
            Me._EndP = e.Location

            Dim r1 As Rectangle
            Dim c1 As Cell = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
            Dim c2 As Cell = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)

            For Each v In Me._Cells.Values

                Dim aCell As Cell = CType(v, Cell)
                If aCell.Rect.Contains(Me._StartP) Then
                    r1 = aCell.Rect
                    c1 = aCell
                    Exit For
                Else
                    r1 = New Rectangle(0, 0, 1, 1)
                    c1 = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                End If
            Next

            Dim r2 As Rectangle
            For Each v In Me._Cells.Values
                Dim aCell As Cell = CType(v, Cell)
                If aCell.Rect.Contains(Me._EndP) Then
                    r2 = aCell.Rect
                    c2 = aCell
                    Exit For
                Else
                    r2 = New Rectangle(0, 0, 1, 1)
                    c2 = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                End If
            Next

            Dim i, j As Integer
            Dim cc1, cc2, tCell As Cell
            If Me._Style = PaletteStyle.Patch4 Then
                cc1 = Me._Cells.GetCell(Me._Firsts(Me._Style))
                If cc1.Rect.Contains(Me._StartP) Then
                    c1 = cc1
                    r1 = cc1.Rect
                End If
                If cc1.Rect.Contains(Me._EndP) Then
                    c2 = cc1
                    r2 = cc1.Rect
                End If
            End If

            If r1 = r2 Then

                Select Case Me._Style
                    Case PaletteStyle.CustomMxN
                        For i = 0 To Me._Cells.Count - 1
                            tCell = Me._Cells.GetCell(i)
                            If tCell.Rect.Contains(e.Location) Then
                                c1 = tCell
                                Exit For
                            Else
                                c1 = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                            End If
                        Next i

                    Case PaletteStyle.Slim
                        For j = 0 To Me._Cells.Count - 1
                            tCell = Me._Cells.GetCell(j)
                            If tCell.Rect.Contains(e.Location) Then
                                c1 = tCell
                                Exit For
                            Else
                                c2 = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                            End If
                        Next j

                    Case PaletteStyle.Huge
                        For j = 0 To Me._Cells.Count - 1
                            tCell = Me._Cells.GetCell(j)
                            If tCell.Rect.Contains(e.Location) Then
                                c1 = tCell
                                Exit For
                            Else
                                c2 = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                            End If
                        Next j

                        'DO NOTHING.
                    Case PaletteStyle.Patch16
                    Case PaletteStyle.Patch4
                        Dim c4 As Cell
                        'Note - Palette4 selection: It now checks if the center cell has been clicked. It will select it again.
                        '.... which will force selection. The PrimaryColor, AddColor, Tracbar, will be updated by the Main() after
                        'the Event.
                        c4 = Me._Cells.GetCell(Me._Firsts(Me._Style))
                        If c4.Rect.Contains(e.Location) Then
                            c1 = c4
                        End If

                End Select

                'Only repaint if there has been an item selection.
                If Not c1 Is Nothing Then
                    SelectCell(c1)
                    Me._clicked = e.Location
                End If
            Else

                RaiseEvent paletteCellSwappedEvent(Nothing, Nothing)
                Me.swapCells(c1, c2)
                Dim myArgs As paletteControlEventArgs

                If (Me._Style = PaletteStyle.Patch16 Or Me._Style = PaletteStyle.Patch4) Then
                    myArgs = New paletteControlEventArgs(CType(Me._Cells.GetCell(Me._Firsts(Me._Style)), Cell).cColor)
                Else
                    myArgs = New paletteControlEventArgs(Me.pColor)
                End If

                RaiseEvent paletteDragDopEvent(Nothing, myArgs)
                Me.SelectCell(c1)
            End If
        End If
        Me.Focus()
        Me.Repaint()
    End Sub

    Private Sub PaletteControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            Me._ctrlPressed = True
            Me._MouseHold = False
        End If
    End Sub

    Private Sub PaletteControl_paletteLayoutChangeEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs) Handles Me.paletteLayoutChangeEvent
    End Sub

    ''' <summary>
    ''' Manages locking/unlocking and notifications, click() provide Center Color, Patch4s, pColor selection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Click() provides center color, patch4s, pColor selection, cell lock notifications.</remarks>
    Private Sub PaletteControl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Dim CenterCell As Cell = Me.Cells.GetCell(Me._Firsts(Me.Style))
        If Not Me._ctrlPressed Then
            Exit Sub
        End If
        Dim myargs As paletteControlEventArgs
        Dim bInd As Boolean
        For Each c As Cell In Me._Cells.Values
            If c.Rect.Contains(e.Location) Then
                If c.index = Me._Firsts(Me.Style) And (Me.Style = PaletteStyle.Patch16 Or Me.Style = PaletteStyle.Patch4) Then
                    'Raise notification event for center
                    myargs = New paletteControlEventArgs("Center color cannot be locked.")
                    RaiseEvent paletteNotifyEvent(Nothing, myargs)
                    Exit For
                End If

                If c.isLocked Then
                    myargs = New paletteControlEventArgs("Color unlocked.")
                Else
                    myargs = New paletteControlEventArgs("Color locked.")
                End If
                RaiseEvent paletteNotifyEvent(Nothing, myargs)
                c.isLocked = Not c.isLocked

                Exit For
            End If

        Next
        Me.Repaint()
    End Sub

    Private Sub PaletteControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.clearSelBorder()
        End If
    End Sub

    Public Sub clearSelBorder()
        Dim c As Cell
        c = Me._Current
        Me._Current = Nothing
        Me.Repaint()
        Me._Current = c
    End Sub

    Private Sub PaletteControl_paletteGeneratedEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs) Handles Me.paletteGeneratedEvent
        With Me._history
            .Insert(0, Me._Cells.Clone)
            If .Count > Me._maxHistory Then
                .RemoveAt(.Count - 1)
            End If
        End With

    End Sub

End Class
