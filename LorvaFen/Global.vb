' Models a colour palette as rectangular cells, each holding a colour, its screen rectangle, an
' index and optional grid row and column. CellList stores these cells in a hash table and finds
' them by index, by a point inside the rectangle, or by row and column. Its clone copies every
' cell and keys each copy by its rectangle's location. The event arguments carry either a picked
' colour or a notice string, and ColorPicker binds a native routine that returns a colour through
' three byte arguments.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
<Serializable()> _
Public Class Cell
    Public cColor As Color
    Public Rect As Rectangle
    Private _isLocked As Boolean = False
    Private _index As Integer = 0
    Private _name As String
    Public Sub New(ByVal c As Color, ByVal r As Rectangle, ByVal i As Integer)
        cColor = c
        Rect = r
        _index = i
    End Sub

    Public Function getColorHexRGB() As String
        Dim gc As New LorvaFen
        Return gc.RGBtoHEX(cColor.R, cColor.G, cColor.B)
    End Function

    ''' <summary>
    ''' Without a set name, the getter builds a hex code, padding each channel to two digits; for
    ''' example, red 255, green 10 and blue 0 give "#FF0A00".
    ''' </summary>
    Public Property Cname() As String
        Get
            If Not _name Is Nothing Then
                Return _name

            End If
            Dim r1, g1, b1 As String
            r1 = Hex(cColor.R).ToString
            g1 = Hex(cColor.G).ToString
            b1 = Hex(cColor.B).ToString
            If r1.Length = 1 Then r1 = "0" & r1
            If g1.Length = 1 Then g1 = "0" & g1
            If b1.Length = 1 Then b1 = "0" & b1
            Return "#" & r1 & g1 & b1

        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return cColor.ToString & ", " & Rect.ToString()
    End Function
    Public Property isLocked() As Boolean
        Get
            Return _isLocked
        End Get
        Set(ByVal Value As Boolean)
            _isLocked = Value
        End Set
    End Property
    Public Property index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal Value As Integer)
            _index = Value
        End Set
    End Property
    Public Property row() As Integer = -1
    Public Property col() As Integer = -1
    ''' <summary>
    ''' Copies every field, including the backing fields of row and col. Because _name is copied as
    ''' is, a clone of an unnamed cell also falls back to the computed hex name.
    ''' </summary>
    Public Function clone()
        Dim l As Color = Color.White
        Dim newCell As Cell
        Dim r As Rectangle = New Rectangle(0, 0, 1, 1)

        newCell = New Cell(l, r, -1)
        newCell.cColor = cColor
        newCell.Cname = _name
        newCell.col = _col
        newCell.row = _row
        newCell.Rect = Rect
        newCell._index = _index
        newCell._isLocked = isLocked
        Return newCell
    End Function


End Class


Public Class CellList
    Inherits Hashtable
    ''' <summary>
    ''' Returns a sorted copy of the keys. Clone uses location strings as keys, so they sort as
    ''' text, and "{X=10,Y=0}" comes before "{X=2,Y=0}".
    ''' </summary>
    Public Overrides ReadOnly Property Keys() As System.Collections.ICollection
        Get
            Dim arr As ArrayList = New ArrayList(MyBase.Keys)
            arr.Sort()
            Return arr
        End Get
    End Property

    ''' <summary>
    ''' Scans the values linearly and returns the first cell with the given index. Hash table order
    ''' is unspecified, so a duplicated index gives no fixed choice.
    ''' </summary>
    Public Function GetCell(ByVal idx As Integer) As Object
        For Each h As Cell In Me.Values

            If h.index = idx Then
                Return h
            End If
        Next
        Console.WriteLine("no cell returned!")
        Return Nothing
    End Function
    Public Function GetCell(ByVal Top As Integer, ByVal Left As Integer, ByVal style As PaletteStyle) As Object
        For Each h As Cell In Me.Values
            ' Left is used as x and Top as y. Contains includes the rectangle's left and top edges
            ' but excludes its right and bottom edges.
            If h.Rect.Contains(Left, Top) Then
                Return h
            End If
        Next
        Return Nothing

    End Function
    Public Function GetCell(ByVal row As Integer, ByVal col As Integer) As Object
        Dim l As Color = Color.White
        Dim newCell As Cell
        Dim r As Rectangle = New Rectangle(0, 0, 1, 1)
        Dim a As ArrayList

        ' The placeholder, which is white with index -1, is what the method returns when the row
        ' has no cell in the requested column.
        newCell = New Cell(l, r, -1)
        a = New ArrayList
        ' No cell 0, or a row below zero on it, means grid positions were never assigned. Cells are
        ' expected to be indexed 0 to Count-1.
        If GetCell(0) Is Nothing OrElse GetCell(0).row < 0 Then
            Return Nothing
        End If
        ' Each GetCell(i) is itself a linear scan, so this collection step grows with the square
        ' of the cell count.
        For i As Integer = 0 To Me.Count - 1
            If GetCell(i).row = row Then
                a.Add(GetCell(i))
            End If
        Next
        For i As Integer = 0 To a.Count - 1
            If a(i).col = col Then
                newCell = a(i)
                Exit For
            End If
        Next
        If newCell Is Nothing Then
            Return Nothing
        End If
        Return newCell
    End Function
    ''' <summary>
    ''' Unlike the index lookup, this changes every cell with a matching index in place.
    ''' </summary>
    Public Sub SetColor(ByVal idx As Integer, ByVal clr As Color)
        Dim h As Cell
        For Each h In Me.Values
            If h.index = idx Then
                h.cColor = clr
            End If
        Next
    End Sub
    Public Function Clone() As CellList
        Dim cl As New CellList
        Dim c As Cell
        For Each c In Me.Values
            ' Each copy is rekeyed by its location string, so two cells with the same location
            ' make Add throw.
            cl.Add(c.Rect.Location.ToString(), c.clone())
        Next

        Return cl
    End Function
End Class


Public Class paletteControlEventArgs
    Inherits EventArgs
    Public pColor As Color
    Public notify As String

    ''' <summary>
    ''' Each constructor fills only one field; the other keeps its default.
    ''' </summary>
    Public Sub New(ByVal cl As Color)
        pColor = cl
    End Sub
    Public Sub New(ByVal s1 As String)
        notify = s1
    End Sub

End Class
Public Class ColorPicker
    ''' <summary>
    ''' The native routine returns the colour by writing to the three bytes passed by reference.
    ''' </summary>
    Declare Function PickColor Lib "ColorPicker" _
    (ByRef Red As Byte, ByRef Green As Byte, ByRef Blue As Byte) As Boolean

End Class
