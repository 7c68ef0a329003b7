''' <summary>
''' A Hashtable of Cell_new objects keyed by each cell's cIndex, paired with the palette style it
''' was built for. Cells are looked up either by index or by a point that falls inside their
''' rectangle. Clone builds a new list for a given style, holding separate copies of every cell.
''' </summary>
Friend Class CellList_new
    Inherits System.Collections.Hashtable

    Public Overloads Sub Add(ByVal Cell As Cell_new)
        ' The key comes from cIndex, so adding a second cell with an index already present makes
        ' Hashtable.Add throw.
        Me.Add(Cell.cIndex, Cell)
    End Sub

    Private _Style As PaletteControl_new.pStyle
    Public ReadOnly Property Style() As PaletteControl_new.pStyle
        Get
            Return _Style
        End Get
    End Property

    Public Sub New(ByVal Style As PaletteControl_new.pStyle)
        _Style = Style
    End Sub

    ''' <summary>
    ''' Being private, this forces callers to supply a style.
    ''' </summary>
    Private Sub New()
    End Sub

    Default Public ReadOnly Property Cell(ByVal Index As Integer) As Cell_new
        Get
            If Me.ContainsKey(Index) Then
                Return DirectCast(Me.Item(Index), Cell_new)
            End If

            Return Nothing
        End Get
    End Property


    Default Public ReadOnly Property Cell(ByVal x As Integer, ByVal y As Integer) As Cell_new
        Get
            ' This sentinel has index -1, so only a containing cell with index 0 or higher can
            ' replace it and be returned.
            Dim RetCell As New Cell_new(Color.AliceBlue, -1, Nothing, False)
            For Each aCell As Cell_new In Me.Values
                ' Where rectangles overlap, the cell with the highest cIndex wins because of >=.
                ' For example, cells 2 and 5 both containing (x, y) yield cell 5.
                If aCell.cRect.Contains(x, y) AndAlso aCell.cIndex >= RetCell.cIndex Then
                    RetCell = aCell
                End If
            Next

            If RetCell.cIndex >= 0 Then
                Return RetCell
            End If

            Return Nothing
        End Get
    End Property

    Public Function Clone(ByVal paletteStyle As PaletteControl_new.pStyle) As CellList_new
        Dim c As New CellList_new(paletteStyle)
        For Each v As String In Me.Keys
            Dim index As Integer = CInt(v)
            ' Each entry is a fresh Cell_new from Cell_new.Clone, so editing the clone's cells
            ' leaves this list's cells unchanged.
            c.Add(Me(index).Clone)
        Next
        Return c
    End Function

End Class
