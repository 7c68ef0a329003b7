''' <summary>
''' Shows either a bounded number with a unit or a hex text, depending on which constructor ran; the
''' other part is disposed.
''' </summary>
Public Class ctlValueBox
    Public Event ValueChanged_int(ByVal sender As Object, ByVal NewIntValue As Integer)
    Public Event ValueChanged_str(ByVal sender As Object, ByVal NewStrValue As String)
    Private Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Hex mode. Events raised here reach no listener, since none can subscribe before construction
    ''' ends.
    ''' </summary>
    Sub New(ByVal bgColor As Color, ByVal fColor As Color, ByVal prefix As String, ByVal strValue As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        lbPrefix.Text = prefix
        lbPrefix.BackColor = bgColor
        lbPrefix.ForeColor = fColor
        Me.BackColor = bgColor

        BorderColor_Str = Color.FromArgb(120, 120, 120)

        pnNumValue.Dispose()
        lbPostFix.Dispose()

        tbHEX.Text = strValue
    End Sub
    Sub New(ByVal bgColor As Color, ByVal fColor As Color, ByVal prefix As String, ByVal postfix As String, ByVal numValue As Integer, ByVal numMin As Integer, ByVal numMax As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        lbPrefix.Text = prefix
        lbPrefix.BackColor = bgColor
        lbPrefix.ForeColor = fColor

        lbPostFix.Text = postfix
        lbPostFix.BackColor = bgColor
        lbPostFix.ForeColor = fColor

        Me.BackColor = bgColor

        BorderColor_Int = Color.FromArgb(120, 120, 120)

        pnHEX.Dispose()

        numUDValue.ForeColor = fColor
        numUDValue.BackColor = Color.White
        numUDValue.Maximum = numMax
        numUDValue.Minimum = numMin
        ' Clamped first because NumericUpDown throws when Value falls outside Minimum..Maximum;
        ' e.g. 150 with range 0..100 becomes 100.
        If numValue < numMin Then
            numUDValue.Value = numMin
        ElseIf numValue > numMax Then
            numUDValue.Value = numMax
        Else
            numUDValue.Value = numValue
        End If

    End Sub
    ' Description: Set BorderColor for String variables, which is actually the background color of the panel holding the hex code text
    Public Property BorderColor_Str As Color
        Get
            ' Meaningful only in hex mode; the numeric constructor disposes pnHEX.
            Return pnHEX.BackColor
        End Get
        Set(ByVal value As Color)
            pnHEX.BackColor = value
        End Set
    End Property
    ' Description: Set BorderColor for Integer variables, which is actually the background color of the panel holding the NumericUpDown
    Public Property BorderColor_Int As Color
        Get
            Return pnValueHolder.BackColor
        End Get
        Set(ByVal value As Color)
            pnValueHolder.BackColor = value
        End Set
    End Property
    ' Description: Set/Get int value inside
    Public Property Value_Int As Integer
        Get
            Return numUDValue.Value
        End Get
        Set(ByVal value As Integer)
            ' Not clamped, unlike the constructor.
            numUDValue.Value = value
        End Set
    End Property
    ' Description: Set/Get str value inside
    Public Property Value_Str As String
        Get
            Return tbHEX.Text
        End Get
        Set(ByVal value As String)
            ' MaxLength limits only typing, so longer strings assigned here are kept.
            tbHEX.Text = value
        End Set
    End Property
    ' Description: Event handler when int value inside box has changed
    Private Sub numUDValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numUDValue.ValueChanged
        RaiseEvent ValueChanged_int(Me, numUDValue.Value)
    End Sub
    ' Description: Event handler when str value inside box has changed
    Private Sub tbHEX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbHEX.TextChanged
        ' Raised on every keystroke, so partial codes such as three characters reach listeners.
        RaiseEvent ValueChanged_str(Me, tbHEX.Text)
    End Sub

End Class
