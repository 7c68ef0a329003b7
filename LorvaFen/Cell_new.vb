''' <summary>
''' A serializable record of one palette cell: its color, index, bounding rectangle, lock flag and
''' an optional name. CellList_new stores these keyed by cIndex and hit-tests points against cRect.
''' The constructor sets everything except the name, which starts empty.
''' </summary>
<Serializable()> _
Friend Class Cell_new

    Sub New(ByVal cColor As Color, ByVal cIndex As Integer, ByVal cRect As Rectangle, ByVal cIsLocked As Boolean)
        _color = cColor
        _index = cIndex
        _rect = cRect
        _isLocked = cIsLocked
    End Sub

    Private _name As String = ""
    Public Property cName() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Private _color As Color = Color.AntiqueWhite
    Public Property cColor() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            _color = Value
        End Set
    End Property

    Private _index As Integer
    Public Property cIndex() As Integer
        Get
            Return _index
        End Get
        Set(ByVal Value As Integer)
            _index = Value
        End Set
    End Property

    Private _rect As Rectangle
    Public Property cRect() As Rectangle
        Get
            Return _rect
        End Get
        Set(ByVal Value As Rectangle)
            _rect = Value
        End Set
    End Property

    Private _isLocked As Boolean
    Public Property IsLocked() As Boolean
        Get
            Return _isLocked
        End Get
        Set(ByVal Value As Boolean)
            _isLocked = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies all five fields into a new instance. Color and Rectangle are structures and are
    ''' copied by value, so the copy shares no mutable state with this cell.
    ''' </summary>
    Public Function Clone() As Cell_new
        Dim c As New Cell_new(Me._color, Me._index, Me._rect, Me._isLocked)
        c.cName = Me._name
        Return c
    End Function
End Class
