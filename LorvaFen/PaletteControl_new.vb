''' <summary>
''' Primary control for QuabeZas
''' </summary>
''' <remarks></remarks>
Public Class PaletteControl_new
#Region "Declarations"
    ''' <summary>
    ''' Style values are used directly as indexes into _StartIdx. So patch16 (0), patch4 (1) and MxN
    ''' (2) must keep this order and stay in step with that array.
    ''' </summary>
    Enum pStyle
        patch16
        patch4
        MxN
    End Enum
    ''' <summary>
    ''' Its htColors table is passed to the colour-name lookup in GetColorValue and in the
    ''' duo-colour properties box.
    ''' </summary>
    Private _gcFileIO As New FileIO
    ''' <summary>
    ''' True while the two-colour mode is on. GenerateColors then builds colours from the two
    ''' overlay panels, and Repaint paints them over the start cell.
    ''' </summary>
    Private _DuoColors As Boolean = False
    Private _ColorStrip As Boolean = False
    ''' <summary>
    ''' Centre colour for generation. Outside duo mode, Repaint copies it into the start cell on
    ''' every paint.
    ''' </summary>
    Private _StartColor As Color = Color.Moccasin
    ''' <summary>
    ''' LorvaFen Controler
    ''' </summary>
    ''' <remarks></remarks>
    Private _gc As New LorvaFen

#Region "Enums"
    ''' <summary>
    ''' SortBy picks its comparison key from these values.
    ''' </summary>
    Enum SortByValues
        Hue
        Saturation
        Brightness
        R
        G
        B
    End Enum
    ''' <summary>
    ''' GetColorValue picks its output text format from these values.
    ''' </summary>
    Enum ColorFormat
        RGB
        HEX
        HSB
        CMYK
        ColorName
    End Enum
    Enum FileIOFormat
        QUABEZA_3_PAL
        QUABEZA_2_PAL
        GIMP_GPL
        ADOBE_ACO
        ADOBE_ASE
        IMAGE_LIST
        IMAGE_GIF
        IMAGE_JPG
        IMAGE_BMP
        IMAGE_PNG
    End Enum
#End Region

#Region "Palette Properties"
    ''' <summary>
    ''' Starts as patch16, while _Cells below is first built as a patch4 list. The constructor's
    ''' MakePalette call rebuilds _Cells for this style before anything is shown.
    ''' </summary>
    Private _Style As pStyle = pStyle.patch16
    ''' <summary>
    ''' The shown code only hands these on to the generation calls. Their setters take a snapshot
    ''' and regenerate.
    ''' </summary>
    Private _dC As Integer = 10
    Private _dL As Integer = 10
    ''' <summary>
    ''' _M rows and _N columns count MxN cells. _cWidth, _cHeight and _cGap are the requested cell
    ''' size and gap in pixels, which SetPaletteStyle turns into a control size of
    ''' _N*(_cWidth+_cGap) by _M*(_cHeight+_cGap).
    ''' </summary>
    Private _M As Integer = 8, _N As Integer = 8, _cWidth As Integer = 30, _cHeight As Integer = 30, _cGap As Integer = 1
    ''' <summary>
    ''' Passed to GenerateColors as its saturation bounds; nothing here checks that the minimum
    ''' stays below the maximum.
    ''' </summary>
    Private _MinSaturation As Double = 0
    Private _MaxSaturation As Double = 1

    Private _Cells As New CellList_new(pStyle.patch4)
#Region "histories"
    ''' <summary>
    ''' One undo/redo snapshot: control size, grid shape, cell geometry, the cell list and the
    ''' generation inputs. Undo and Redo restore the palette and its size together from it.
    ''' </summary>
    Private Structure struct_PaletteHistory
        Public pWidth As Integer
        Public pHeight As Integer
        Public pRows As Integer
        Public pCols As Integer
        Public cWidth As Integer
        Public cHeight As Integer
        Public cGap As Integer
        ''' <summary>
        ''' Filled from _Cells.Clone, so the entry holds the list object Clone returns rather than
        ''' the live _Cells reference.
        ''' </summary>
        Public pCells As CellList_new
        Public StartColor As Color
        Public dL As Integer
        Public dC As Integer
    End Structure

#End Region
    ''' <summary>
    ''' Start cell index per style, read as _StartIdx(_Style): cell 8 for patch16, cell 3 for patch4
    ''' and -1 for MxN. With -1 no MxN cell matches until a double-click stores one.
    ''' </summary>
    Private _StartIdx As Integer() = {8, 3, -1}
    Private _CurrentIdx As Integer
    ''' <summary>
    ''' Press point of the current drag. Point.Empty, which is what comparing with Nothing tests,
    ''' means no drag, so a press at exactly (0,0) counts as none.
    ''' </summary>
    Private _DraggedPoint As Point

    ''' <summary>
    ''' A static palette skips GenerateColors, lock marks and double-click start-colour changes; a
    ''' double-click hands on the cell's colour instead.
    ''' </summary>
    Private _staticPalette As Boolean

    ''' <summary>
    ''' Stack of struct_PaletteHistory entries, newest at index 0, trimmed by Snap to 20. Redo
    ''' pushes onto it and Undo takes from its front.
    ''' </summary>
    Private _UndoCellList As New ArrayList
    ''' <summary>
    ''' Redo entries, newest at index 0. Any new Snap clears this list, so redo is only possible
    ''' straight after undos.
    ''' </summary>
    Private _RedoCellList As New ArrayList
    ''' <summary>
    ''' Selected Cell_new objects in the order they were added. CopyHEX, PasteHEX and the properties
    ''' box use item 0, and the context menu only enables them when exactly one cell is selected.
    ''' </summary>
    Private _SelectCellList As New ArrayList
    ''' <summary>
    ''' Colours captured at mouse-down, handed to DropOutsideEvent when the left button is released
    ''' outside the control.
    ''' </summary>
    Private _DragColorList As New ArrayList
    ''' <summary>
    ''' Both constants are compared with = against Control.ModifierKeys, so they match only when
    ''' that key is held alone.
    ''' </summary>
    Private Const _ModKeys_AddToSelection = Keys.Shift
    Private Const _ModKeys_ClickToLockUnlock As Keys = Keys.Control
    ''' <summary>
    ''' Set while DuoColorMode assigns the panels' default colours, so DuoColors_ColorChanged does
    ''' not regenerate before the mode has finished setting up.
    ''' </summary>
    Private _ignoreEvent As Boolean = False

    Private _ProgName As String
    Private _ProgVersion As String
    Private _AuthorName As String
    Private _TimeStamp As String
    Private _PaletteName As String
#End Region

#Region "Palette Actions"
    ''' <summary>
    ''' Bubble sort in cell index order: each pass compares neighbours and swaps them through
    ''' CellsSwap, repeating until a pass makes no swap. Locks travel with the colours, and the
    ''' start colour follows any swap into the start cell. Each swap raises CellSwappedEvent, and no
    ''' snapshot or repaint happens here.
    ''' </summary>
    Public Sub SortBy(ByVal value As SortByValues)
        Dim SortFlag As Boolean
        Dim c1, c2 As Drawing.Color
        Dim iHue1, iHue2 As Double
        Dim iSaturation1, iSaturation2 As Double
        Dim iBrightness1, iBrightness2 As Double
        Dim i As Integer

        ' SortFlag stays True only for a pass with no swaps. With fewer than two cells the For
        ' body never runs, and the loop ends after one pass.
        Do
            SortFlag = True
            For i = 0 To _Cells.Count - 2
                c1 = _Cells(i).cColor
                c2 = _Cells(i + 1).cColor
                Select Case value
                    Case SortByValues.Hue
                        ' HSB parts are multiplied by 100 and rounded with CInt before comparing.
                        ' Two values that round to the same integer count as equal and stay in
                        ' place.
                        _gc.RGBtoHSB(c1, iHue1, iSaturation1, iBrightness1)
                        _gc.RGBtoHSB(c2, iHue2, iSaturation1, iBrightness1)
                        If CInt(iHue1 * 100) > CInt(iHue2 * 100) Then SortFlag = False : CellsSwap(_Cells(i), _Cells(i + 1))
                    Case SortByValues.Saturation
                        _gc.RGBtoHSB(c1, iHue1, iSaturation1, iBrightness1)
                        _gc.RGBtoHSB(c2, iHue1, iSaturation2, iBrightness1)
                        If CInt(iSaturation1 * 100) > CInt(iSaturation2 * 100) Then SortFlag = False : CellsSwap(_Cells(i), _Cells(i + 1))
                    Case SortByValues.Brightness
                        _gc.RGBtoHSB(c1, iHue1, iSaturation1, iBrightness1)
                        _gc.RGBtoHSB(c2, iHue1, iSaturation1, iBrightness2)
                        If CInt(iBrightness1 * 100) > CInt(iBrightness2 * 100) Then SortFlag = False : CellsSwap(_Cells(i), _Cells(i + 1))
                    Case SortByValues.R
                        ' The channel sorts compare raw 0-255 byte values, smallest first.
                        If c1.R > c2.R Then SortFlag = False : CellsSwap(_Cells(i), _Cells(i + 1))
                    Case SortByValues.G
                        If c1.G > c2.G Then SortFlag = False : CellsSwap(_Cells(i), _Cells(i + 1))
                    Case SortByValues.B
                        If c1.B > c2.B Then SortFlag = False : CellsSwap(_Cells(i), _Cells(i + 1))
                    Case Else
                        Throw New Exception("[Error] Invalid Sort-by Option.")
                End Select
            Next
        Loop Until SortFlag = True
    End Sub
    ''' <summary>
    ''' Fits the control inside limWidth by limHeight, keeping its current aspect ratio, then
    ''' rebuilds the cell rectangles. A 320x240 control (ratio 1.333) with limits 200x100 gives 2.0
    ''' &gt; 1.333, so height becomes 100 and width 133. Limits of 200x300 give 0.667, so width
    ''' becomes 200 and height 150.
    ''' </summary>
    Public Sub ResizeToScale(ByVal limWidth As Integer, ByVal limHeight As Integer)
        Dim aspectRatio As Double = Me.Width / Me.Height

        ' Comparing the two ratios decides which side of the limit box is the tight one.
        If limWidth / limHeight > aspectRatio Then
            'limited by limHeight
            Me.Height = limHeight
            Me.Width = Me.Height * aspectRatio
        Else
            'limited by limWidth
            Me.Width = limWidth
            Me.Height = Me.Width / aspectRatio
        End If
        ResizePalette()
    End Sub
    ''' <summary>
    ''' Copies the first selected cell's colour to the clipboard as hex text. Any exception shows a
    ''' message box and returns an empty string, including an empty selection where item 0 does not
    ''' exist.
    ''' </summary>
    Public Function CopyHEX() As String
        Dim R, G, B As Byte
        Dim sHEX As String
        Try
            R = CType(_SelectCellList(0), Cell_new).cColor.R
            G = CType(_SelectCellList(0), Cell_new).cColor.G
            B = CType(_SelectCellList(0), Cell_new).cColor.B
            sHEX = _gc.RGBtoHEX(R, G, B)
            Clipboard.SetText(sHEX)
            RaiseEvent PaletteControl_CopyColorHEXToClipboard(sHEX)
            Return sHEX
        Catch ex As Exception
            MsgBox("Unable to write to Clipboard", MsgBoxStyle.Exclamation)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads hex text from the clipboard into the first selected cell; a failure shows a message
    ''' box and returns an empty string. The cell changes without a Snap, so the change is not in
    ''' the undo history, and no repaint is done here.
    ''' </summary>
    Public Function PasteHEX() As String
        Dim R, G, B As Byte
        Dim sHEX As String
        Try
            sHEX = Clipboard.GetText
            ' A 7-character text that starts with # loses the #, leaving six hex digits for
            ' HEXtoRGB.
            If sHEX.Length <> 6 AndAlso (sHEX.Length = 7 And sHEX.Substring(0, 1) = "#") Then sHEX = sHEX.Substring(1, 6)
            _gc.HEXtoRGB(sHEX, R, G, B)
            CType(_SelectCellList(0), Cell_new).cColor = Color.FromArgb(R, G, B)
            RaiseEvent PaletteControl_CopyColorHEXFromClipboard(sHEX)
            Return sHEX
        Catch ex As Exception
            MsgBox("Unable to Paste from Clipboard", MsgBoxStyle.Exclamation)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' x and y go to the two-argument CellList_new indexer, the same one the mouse handlers call
    ''' with pixel coordinates.
    ''' </summary>
    Public Sub SetLockStatus(ByVal IsLocked As Boolean, ByVal x As Integer, ByVal y As Integer)
        _Cells(x, y).IsLocked = IsLocked
    End Sub
    ''' <summary>
    ''' Changes every cell's lock without a snapshot or repaint; the caller repaints to show the
    ''' lock marks.
    ''' </summary>
    Public Sub SetLockStatus_All(ByVal IsLockedAll As Boolean)
        Dim tmpCell As Cell_new
        For Each tmpCell In _Cells.Values
            tmpCell.isLocked = IsLockedAll
        Next tmpCell
    End Sub
    Public Sub SetLockStatus_ReverseAll()
        Dim tmpCell As Cell_new
        For Each tmpCell In _Cells.Values
            tmpCell.isLocked = Not tmpCell.isLocked
        Next tmpCell
    End Sub
    ''' <summary>
    ''' The list is cleared first, so false leaves nothing selected and true selects every cell
    ''' exactly once.
    ''' </summary>
    Public Sub SetSelectStatus_All(ByVal IsSelectAll As Boolean)
        _SelectCellList.Clear()
        If IsSelectAll Then
            Dim tmpCell As Cell_new
            For Each tmpCell In _Cells.Values
                _SelectCellList.Add(tmpCell)
            Next tmpCell
        End If
    End Sub
    ''' <summary>
    ''' Alter Palette Style
    ''' </summary>
    ''' <param name="NewStyle"></param>
    ''' <remarks></remarks>
    Public Sub SetPaletteStyle(ByVal NewStyle As pStyle, Optional ByVal newRows As Integer = 1, Optional ByVal newColumns As Integer = 1, Optional ByVal newCellWidth As Integer = 1, Optional ByVal newCellHeight As Integer = 1, Optional ByVal newCellGap As Integer = 0)
        ' Snaps the current layout so the change can be undone, sizes the control for the new
        ' style, and rebuilds the cells with MakePalette, which keeps existing colours by index.
        ' LayoutChangeEvent reports the old and new style afterwards.
        Console.WriteLine("Setting Palette Style")
        Dim oldStyle As pStyle = _Style
        ' Snap runs before validation, so a rejected MxN shape still leaves an undo entry.
        Snap()
        Me.CreateGraphics.Clear(Color.White)
        ' Only MxN uses the size arguments; the patch styles ignore them.
        If (newRows <= 0 Or newColumns <= 0 Or newCellWidth <= 0 Or newCellHeight <= 0 Or newCellGap < 0) And NewStyle = pStyle.MxN Then
            Throw New Exception("Invalid row/column value(s) specified for tile-layout")
        Else
            'set M, N according to style and clear all containing Cells 
            _Style = NewStyle
            If NewStyle = pStyle.MxN Then
                _M = newRows
                _N = newColumns
                _cWidth = newCellWidth
                _cHeight = newCellHeight
                _cGap = newCellGap
                ' Example from ctxNormal: 1 row, 8 columns, 30x30 cells and gap 0 give a 240x30
                ' control.
                Me.Width = _N * (_cWidth + _cGap)
                Me.Height = _M * (_cHeight + _cGap)
            Else
                ' Patch layouts always get a 320x240 control, and ResizePalette scales their
                ' design rectangles to it.
                Me.Width = 320
                Me.Height = 240
            End If
            Console.WriteLine("To Style - " & _Style.ToString)
            MakePalette()
        End If
        RaiseEvent PaletteControl_LayoutChangeEvent(oldStyle, NewStyle)
    End Sub
    ''' <summary>
    ''' Renders the palette to a new bitmap. It temporarily resizes the control to fit bmWidth by
    ''' bmHeight, paints without lock marks or selection borders, then resizes back. The bitmap is
    ''' bmWidth wide, and its height is the fitted width over the old ratio: from 320x240 with
    ''' 200x100, the fitted width is 133 and the height 100.
    ''' </summary>
    Default Public ReadOnly Property PreviewBitmap(ByVal bmWidth As Integer, ByVal bmHeight As Integer) As Bitmap
        Get
            Dim tBitmap As Bitmap
            Dim aspectRatio As Double = Me.Width / Me.Height
            Dim tWidth As Integer = Me.Width
            Dim tHeight As Integer = Me.Height
            ResizeToScale(bmWidth, bmHeight)
            tBitmap = New Bitmap(bmWidth, CInt(Me.Width / aspectRatio))

            Dim mGraphic = Graphics.FromImage(tBitmap)
            Repaint(mGraphic, False, False)
            mGraphic.Dispose()
            ' Restoring goes through ResizeToScale again, so the cell rectangles are rebuilt at
            ' the original size.
            ResizeToScale(tWidth, tHeight)
            Return tBitmap
        End Get
    End Property
    ''' <summary>
    ''' Moves the newest undo entry into the live palette and pushes the current state onto the redo
    ''' list, then notifies listeners and repaints. Returns the remaining undo count, or 0 (Nothing
    ''' converted to Integer) when there was nothing to undo.
    ''' </summary>
    Public Function Undo() As Integer

        Dim tStruct As struct_PaletteHistory
        Dim mGFX As Graphics
        If _UndoCellList.Count = 0 Then Return Nothing

        ' The current state is captured before anything is overwritten, so Redo can return to it.
        tStruct.pWidth = Me.Width
        tStruct.pHeight = Me.Height
        tStruct.pCells = _Cells.Clone(_Cells.Style)
        tStruct.pCols = Cols
        tStruct.pRows = Rows
        tStruct.cWidth = cWidth
        tStruct.cHeight = cHeight
        tStruct.cGap = cGap
        tStruct.dL = dL
        tStruct.dC = dC
        tStruct.StartColor = _StartColor
        RaiseEvent PaletteControl_RedoEnabledEvent(Nothing, _RedoCellList.Count)

        Dim tmpStruct As struct_PaletteHistory = _UndoCellList.Item(0)
        _Cells = tmpStruct.pCells
        _M = tmpStruct.pRows
        _N = tmpStruct.pCols
        _cWidth = tmpStruct.cWidth
        _cHeight = tmpStruct.cHeight
        _cGap = tmpStruct.cGap
        _dC = tmpStruct.dC
        _dL = tmpStruct.dL
        _StartColor = tmpStruct.StartColor
        ' Size is restored to match the cell rectangles stored in the snapshot.
        Me.Size = New Size(tmpStruct.pWidth, tmpStruct.pHeight)

        ' The replaced state goes to the front of the redo list, so repeated undos stack redo
        ' entries newest first.
        _RedoCellList.Insert(0, tStruct)
        _UndoCellList.RemoveAt(0)
        RaiseEvent PaletteControl_RedoEnabledEvent(Nothing, _RedoCellList.Count)
        RaiseEvent PaletteControl_UndoEnabledEvent(Nothing, _UndoCellList.Count)

        ' Style is read back from the restored cell list, so the style field matches the cells
        ' after an undo.
        _Style = _Cells.Style
        RaiseEvent PaletteControl_LayoutChangeEvent(_Style, _Cells.Style)
        ' Clearing to white removes drawing left outside the restored cells before Repaint draws
        ' them.
        mGFX = Me.CreateGraphics
        mGFX.Clear(Color.White)
        RaiseEvent PaletteControl_NewStartColorEvent(Nothing, _StartColor)
        Repaint(True, True)
        Return _UndoCellList.Count
    End Function
    ''' <summary>
    ''' Mirror of Undo: the newest redo entry becomes live and the current state goes to the front
    ''' of the undo list. Returns the remaining redo count, or 0 when the list was empty.
    ''' </summary>
    Public Function Redo() As Integer
        Dim tStruct As struct_PaletteHistory
        Dim mGFX As Graphics
        If _RedoCellList.Count = 0 Then Return Nothing
        tStruct.pWidth = Me.Width
        tStruct.pHeight = Me.Height
        tStruct.pCells = _Cells.Clone(_Cells.Style)
        tStruct.pCols = Cols
        tStruct.pRows = Rows
        tStruct.cWidth = cWidth
        tStruct.cHeight = cHeight
        tStruct.cGap = cGap
        tStruct.dC = dC
        tStruct.dL = dL
        tStruct.StartColor = _StartColor

        Dim tmpStruct As struct_PaletteHistory = _RedoCellList.Item(0)
        _Cells = tmpStruct.pCells
        _M = tmpStruct.pRows
        _N = tmpStruct.pCols
        _cWidth = tmpStruct.cWidth
        _cHeight = tmpStruct.cHeight
        _cGap = tmpStruct.cGap
        _dC = tmpStruct.dC
        _dL = tmpStruct.dL
        _StartColor = tmpStruct.StartColor


        Me.Size = New Size(tmpStruct.pWidth, tmpStruct.pHeight)

        _UndoCellList.Insert(0, tStruct)
        _RedoCellList.RemoveAt(0)
        RaiseEvent PaletteControl_UndoEnabledEvent(Nothing, _UndoCellList.Count)
        RaiseEvent PaletteControl_RedoEnabledEvent(Nothing, _RedoCellList.Count)

        _Style = _Cells.Style
        RaiseEvent PaletteControl_LayoutChangeEvent(_Style, _Cells.Style)
        mGFX = Me.CreateGraphics
        mGFX.Clear(Color.White)
        RaiseEvent PaletteControl_NewStartColorEvent(Nothing, _StartColor)
        Repaint(True, True)
        Return _RedoCellList.Count
    End Function
    ''' <summary>
    ''' Empties the history and reports a count of 0, so listeners can disable their undo command.
    ''' </summary>
    Public Sub ClearUndo()
        _UndoCellList.Clear()
        RaiseEvent PaletteControl_UndoEnabledEvent(Nothing, 0)
    End Sub
    Public Sub ClearRedo()
        _RedoCellList.Clear()
        RaiseEvent PaletteControl_RedoEnabledEvent(Nothing, 0)
    End Sub
#End Region

#Region "Properties"
#Region "Status & Modes"
    Public Property CanvasColor() As Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As Color)
            Me.BackColor = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new list of colours in selection order on each call; changing the list does not
    ''' change the cells.
    ''' </summary>
    Public ReadOnly Property SelectedColors() As ArrayList
        Get
            Dim tColors As New ArrayList
            Dim i As Integer
            For i = 0 To _SelectCellList.Count - 1
                tColors.Add(CType(_SelectCellList(i), Cell_new).cColor)
            Next i
            Return tColors
        End Get
    End Property
    ''' <summary>
    ''' Turning the mode on forces patch16, lays the two-panel overlay over start cell 8 with each
    ''' panel half its width, and sets default colours with _ignoreEvent on. That way only the final
    ''' GenerateColors call regenerates. Either direction clears the undo and redo history.
    ''' </summary>
    Public Property DuoColorMode() As Boolean
        Get
            Return _DuoColors
        End Get
        Set(ByVal value As Boolean)
            If value AndAlso _Style <> pStyle.patch16 Then SetPaletteStyle(pStyle.patch16)
            _DuoColors = value
            If _DuoColors = True Then
                With pnDuoColors
                    .Visible = True
                    ' _StartIdx(_Style) is 8 here, because the style was forced to patch16 just
                    ' above.
                    .Top = _Cells(_StartIdx(_Style)).cRect.Top
                    .Left = _Cells(_StartIdx(_Style)).cRect.Left
                    .Width = _Cells(_StartIdx(_Style)).cRect.Width
                    .Height = _Cells(_StartIdx(_Style)).cRect.Height
                    pnColor1.Width = .Width / 2
                    _ignoreEvent = True
                    pnColor1.BackColor = Color.Cornsilk
                    pnColor2.BackColor = Color.Moccasin
                    _ignoreEvent = False
                End With
                GenerateColors(_MinSaturation, _MaxSaturation)
            Else
                pnDuoColors.Visible = False
            End If
            _UndoCellList.Clear()
            _RedoCellList.Clear()
            RaiseEvent PaletteControl_UndoEnabledEvent(Nothing, 0)
            RaiseEvent PaletteControl_RedoEnabledEvent(Nothing, 0)
        End Set
    End Property
    ''' <summary>
    ''' Outside duo mode the getter logs a message and returns the default Color (Color.Empty),
    ''' because no Return runs.
    ''' </summary>
    Public Property DuoColor1() As Color
        Get
            If _DuoColors Then Return pnColor1.BackColor
            Console.WriteLine("Not in Mode")
        End Get
        Set(ByVal value As Color)

            ' Setting the panel colour raises BackColorChanged, which regenerates through
            ' DuoColors_ColorChanged unless _ignoreEvent is set.
            pnColor1.BackColor = value
        End Set
    End Property
    Public Property DuoColor2() As Color
        Get
            If _DuoColors Then Return pnColor2.BackColor
            Console.WriteLine("Not in Mode")
        End Get
        Set(ByVal value As Color)
            pnColor2.BackColor = value
        End Set
    End Property
    ''' <summary>
    ''' Rectangle of the current style's start cell; Repaint paints the two duo halves into it.
    ''' </summary>
    Public ReadOnly Property DuoColorRect() As Rectangle
        Get
            Return _Cells(_StartIdx(_Style)).cRect
        End Get
    End Property
#End Region

#Region "Palette Properties"
    Public Property MinSaturation() As Double
        'Indicates the minimum color saturation of color to be generated.
        Get
            Return _MinSaturation
        End Get
        Set(ByVal value As Double)
            _MinSaturation = value
        End Set
    End Property
    Public Property MaxSaturation() As Double
        'Indicates the maximum color saturation of color to be generated.
        Get
            Return _MaxSaturation
        End Get
        Set(ByVal value As Double)
            _MaxSaturation = value
        End Set
    End Property
    Public ReadOnly Property gcFileIO() As FileIO
        Get
            Return _gcFileIO
        End Get
    End Property
    ''' <summary>
    ''' Index of the start cell for the current style: 8, 3, or the MxN value stored by a
    ''' double-click (-1 until then).
    ''' </summary>
    Public ReadOnly Property StartIndex() As Integer
        Get
            Return _StartIdx(Style)
        End Get
    End Property
    ''' <summary>
    ''' Setting the start colour snapshots first and then regenerates, so each new start colour is
    ''' one undo step.
    ''' </summary>
    Public Property StartColor() As Color
        Get
            Return _StartColor
        End Get
        Set(ByVal value As Color)
            Snap()
            _StartColor = value
            RaiseEvent PaletteControl_NewStartColorEvent(Nothing, value)
            GenerateColors(_MinSaturation, _MaxSaturation)
        End Set
    End Property
    Public Property StaticPalette() As Boolean
        Get
            Return _staticPalette
        End Get
        Set(ByVal value As Boolean)
            _staticPalette = value
        End Set
    End Property
    ''' <summary>
    ''' Formats the colour of cell Index as text, for example "255,128,0" for RGB. A cell holding
    ''' Color.Empty gives "" for every format.
    ''' </summary>
    Public ReadOnly Property GetColorValue(ByVal Format As ColorFormat, ByVal Index As Integer) As String
        Get
            Dim sResult As String = ""
            Dim tColor As Color = _Cells(Index).cColor
            If tColor = Nothing Then Return ""
            Dim iC As Byte
            Dim iM As Byte
            Dim iY As Byte
            Dim iK As Byte
            Dim iH As Double
            Dim iS_ As Double
            Dim iB_ As Double
            Select Case Format
                Case ColorFormat.RGB
                    sResult = tColor.R & "," & tColor.G & "," & tColor.B
                Case ColorFormat.HEX
                    sResult = _gc.RGBtoHEX(tColor.R, tColor.G, tColor.B)
                Case ColorFormat.HSB
                    _gc.RGBtoHSB(tColor, iH, iS_, iB_)
                    ' Hue is rounded as it is, while saturation and brightness are multiplied by
                    ' 100 before rounding.
                    sResult = CInt(iH) & "," & CInt(iS_ * 100) & "," & CInt(iB_ * 100)
                Case ColorFormat.CMYK
                    _gc.RGBtoCMYK(tColor.R, tColor.G, tColor.B, iC, iM, iY, iK)
                    sResult = iC & "," & iM & "," & iY & "," & iK
                Case ColorFormat.ColorName
                    sResult = _gc.RGBtoColorName(_gcFileIO.htColors, tColor.R, tColor.G, tColor.B)
            End Select
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' Current Palette Style/Shape
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property Style() As pStyle
        Get
            Return _Style
        End Get
    End Property
    ''' <summary>
    ''' Each set snapshots and regenerates, the same pattern as StartColor and dC.
    ''' </summary>
    Public Property dL() As Integer
        Get
            Return _dL
        End Get
        Set(ByVal value As Integer)
            Snap()
            _dL = value
            GenerateColors(_MinSaturation, _MaxSaturation)
        End Set
    End Property
    Public Property dC() As Integer
        Get
            Return _dC
        End Get
        Set(ByVal value As Integer)
            Snap()
            _dC = value
            GenerateColors(_MinSaturation, _MaxSaturation)
        End Set
    End Property
    Public ReadOnly Property Rows() As Integer
        Get
            Return _M
        End Get
    End Property
    Public ReadOnly Property Cols() As Integer
        Get
            Return _N
        End Get
    End Property
    ''' <summary>
    ''' Looks up by flat cell index, not by pixel point.
    ''' </summary>
    Public ReadOnly Property Rect(ByVal index As Integer) As Rectangle
        Get
            Return _Cells.Item(index).cRect
        End Get
    End Property
    ''' <summary>
    ''' Colours in cell index order 0 to Count-1, the same order IsLockedList uses and the
    ''' constructors fill.
    ''' </summary>
    Public ReadOnly Property ColorsList() As ArrayList
        Get
            Dim tList As New ArrayList
            Dim i As Integer
            For i = 0 To _Cells.Count - 1
                tList.Add(_Cells(i).cColor)
            Next i
            Return tList
        End Get
    End Property
    Public ReadOnly Property IsLockedList() As ArrayList
        Get
            Dim tList As New ArrayList
            Dim i As Integer
            For i = 0 To _Cells.Count - 1
                tList.Add(_Cells(i).IsLocked)
            Next i
            Return tList
        End Get
    End Property
    ''' <summary>
    ''' Follows the enumeration order of _Cells.Values rather than an index loop.
    ''' </summary>
    Public ReadOnly Property ColorNamesList() As ArrayList
        Get
            Dim tList As New ArrayList
            Dim tCell As Cell_new
            For Each tCell In _Cells.Values
                tList.Add(tCell.cName)
            Next tCell
            Return tList
        End Get
    End Property
#End Region

#Region "Cell Properties"
    Public ReadOnly Property cWidth() As Integer
        Get
            Return _cWidth
        End Get
    End Property
    Public ReadOnly Property cHeight() As Integer
        Get
            Return _cHeight
        End Get
    End Property
    Public ReadOnly Property cGap() As Integer
        Get
            Return _cGap
        End Get
    End Property
#End Region
#End Region

#Region "Color Generation"
    ''' <summary>
    ''' Ignores right presses. Otherwise it opens the picker, writes the picked colour into the
    ''' sending panel, then returns focus to the parent form. On a duo panel, that colour change
    ''' regenerates through BackColorChanged.
    ''' </summary>
    Private Sub PickColor(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then Exit Sub
        Dim tR, tG, tB As Byte
        If ColorPicker.PickColor(tR, tG, tB) Then CType(sender, System.Windows.Forms.Panel).BackColor = Color.FromArgb(tR, tG, tB)
        Me.ParentForm.Focus()
    End Sub
    ''' <summary>
    ''' Pushes the current state onto the front of the undo list before a change. It clears redo,
    ''' since the new change branches from the current state. Once there are more than 20 entries
    ''' the oldest is dropped, so at most 20 steps can be undone.
    ''' </summary>
    Private Sub Snap()
        Dim thisStruct As struct_PaletteHistory
        _RedoCellList.Clear()
        Dim tmpCellList = _Cells.Clone(_Style)
        thisStruct.pWidth = Me.Width
        thisStruct.pHeight = Me.Height
        thisStruct.pCells = tmpCellList
        thisStruct.pCols = Cols
        thisStruct.pRows = Rows
        thisStruct.cWidth = cWidth
        thisStruct.cHeight = cHeight
        thisStruct.cGap = cGap
        thisStruct.dL = dL
        thisStruct.dC = dC
        thisStruct.StartColor = _StartColor

        _UndoCellList.Insert(0, thisStruct)
        RaiseEvent PaletteControl_UndoEnabledEvent(Nothing, _UndoCellList.Count)
        If _UndoCellList.Count > 20 Then _UndoCellList.RemoveAt(_UndoCellList.Count - 1)
    End Sub
    ''' <summary>
    ''' Rebuilds cell colours and repaints, unless the palette is static or has no cell list; the
    ''' selection is cleared either way it proceeds. In duo mode the colours come from the two
    ''' panels and only unlocked cells are overwritten. Otherwise the list _gc returns replaces
    ''' _Cells as a whole.
    ''' </summary>
    Private Sub GenerateColors(ByVal minSaturation As Double, ByVal maxSaturation As Double)
        If _Cells Is Nothing Or _staticPalette = True Then Exit Sub
        RaiseEvent PaletteControl_PreGenerateEvent(Nothing, Nothing)
        _SelectCellList.Clear()
        Dim ColorList As ArrayList
        Dim tIdx As Integer

        If _DuoColors = True Then
            ' Duo colours are laid out only for patch16. Switching here also takes a snapshot
            ' through SetPaletteStyle.
            If _Style <> pStyle.patch16 Then
                SetPaletteStyle(pStyle.patch16)
            End If
            ' The requested count is the cell count, so ColorList(tIdx) lines up with each cell
            ' index.
            ColorList = _gc.GenerateColor(pnColor1.BackColor, pnColor2.BackColor, _dL, _dC, _Cells.Count)
            For tIdx = 0 To _Cells.Count - 1
                If Not _Cells(tIdx).IsLocked Then
                    _Cells(tIdx).cColor = ColorList(tIdx)
                End If
            Next tIdx
        Else
            _Cells = _gc.GenerateColor(_StartColor, _dL, _dC, _Cells, 50, 50, minSaturation, maxSaturation)
        End If
        RaiseEvent PaletteControl_GeneratedEvent(Nothing, Nothing)
        Repaint(True, True)
    End Sub
    ''' <summary>
    ''' Replaces _Cells with the list _gc builds from two colours, both using the current deltas.
    ''' There is no snapshot and no static-palette check here.
    ''' </summary>
    Public Sub GenerateColors_2BlobsIntersecting(ByVal rgb1 As Color, ByVal rgb2 As Color)
        _Cells = _gc.GenerateColor_1ParamBlobIntersection(rgb1, _dL, _dC, rgb2, _dL, _dC, _Cells, 50, 50)
        Repaint(True, True)
    End Sub
    ''' <summary>
    ''' Generate Colors with Weighted-LAB Centroid
    ''' </summary>
    ''' <param name="ColorsList"></param>
    ''' <remarks></remarks>
    Public Sub GenerateColors_NewLABCentroid(ByVal ColorsList As ArrayList)
        ' Same pattern: the returned list replaces _Cells and the palette is repainted, without a
        ' snapshot.
        _Cells = _gc.GenerateColor_WeightedCentroid(ColorsList, _dL, _dC, _Cells, 50, 50)
        Repaint(True, True)
    End Sub
    ''' <summary>
    ''' Generate 2 ColorBlobs in palette
    ''' </summary>
    ''' <param name="color1"></param>
    ''' <param name="color2"></param>
    ''' <param name="dC1"></param>
    ''' <param name="dL1"></param>
    ''' <param name="dC2"></param>
    ''' <param name="dL2"></param>
    ''' <remarks></remarks>
    Public Sub GenerateColors_DualBlob(ByVal color1 As Color, ByVal color2 As Color, ByVal dC1 As Integer, ByVal dL1 As Integer, ByVal dC2 As Integer, ByVal dL2 As Integer)
        ' Writes every cell, locked or not. A result list longer than the palette is rejected and
        ' leaves the cells unchanged.
        Dim outputList As ArrayList = _gc.GenerateColor_DualBlob(color1, color2, dC1, dL1, dC2, dL2, _Cells.Count)
        If outputList.Count > _Cells.Count Then Exit Sub
        Dim tIdx As Integer
        For tIdx = 0 To _Cells.Count - 1
            _Cells(tIdx).cColor = outputList(tIdx)
        Next tIdx
        Repaint(True, True)
    End Sub
    ''' <summary>
    ''' Makes a one-row MxN palette with one 30x30 cell per colour, so 5 intervals give a 150x30
    ''' control, then fills the cells in order. Nothing happens unless exactly IntervalCount colours
    ''' come back.
    ''' </summary>
    Public Sub GenerateColors_LinearInBetweenRGB(ByVal color1 As Color, ByVal color2 As Color, ByVal IntervalCount As Integer)
        Dim colorsList As ArrayList
        Dim tIdx As Integer
        colorsList = _gc.GetLinearDistributionOf2ColorsInRGB(color1, color2, IntervalCount)
        If colorsList.Count = 0 Or colorsList Is Nothing Or Not colorsList.Count = IntervalCount Then Exit Sub
        ' SetPaletteStyle snapshots and rebuilds before the colours are written, so an undo
        ' returns to the previous layout.
        SetPaletteStyle(pStyle.MxN, 1, IntervalCount, 30, 30)
        For tIdx = 0 To _Cells.Count - 1
            _Cells(tIdx).cColor = colorsList(tIdx)
        Next tIdx
        Repaint(True, True)
    End Sub
#End Region

#Region "Ugly Functions"
    ''' <summary>
    ''' Paints onto a new Graphics for the control. A static palette never shows lock marks.
    ''' </summary>
    Public Function Repaint(ByVal drawLockStatus As Boolean, ByVal drawSelectedCellBorder As Boolean) As Graphics
        Using g As Graphics = Me.CreateGraphics
            If _staticPalette Then
                Return Repaint(g, False, drawSelectedCellBorder)
            Else
                Return Repaint(g, drawLockStatus, drawSelectedCellBorder)
            End If
        End Using
    End Function
    ''' <summary>
    ''' Paints every cell onto g in index order: fill, optional lock mark, optional selection
    ''' border, then the duo halves on top. Later cells paint over earlier ones where rectangles
    ''' overlap, which the patch4 layout relies on. Any exception is rethrown as a plain Exception
    ''' holding the original's full text.
    ''' </summary>
    Public Function Repaint(ByVal g As Graphics, ByVal drawLockStatus As Boolean, ByVal drawSelectedCellBorder As Boolean) As Graphics
        Dim highlightColor As Color
        Try
            Dim tCell As Cell_new
            Dim i As Integer
            For i = 0 To _Cells.Count - 1
                ' Cell indexes must run from 0 to Count-1 without gaps; a missing index stops
                ' painting with an exception.
                If _Cells.ContainsKey(i) Then
                    tCell = _Cells.Item(i)
                Else
                    Throw New Exception("[Palette Control Exception] Missing Color Cell at index " & i)
                End If
                ' Outside duo mode the start cell is set to StartColor here, so whatever was
                ' stored in it is replaced on each paint.
                If DuoColorMode = False AndAlso i = _StartIdx(Style) Then tCell.cColor = StartColor

                highlightColor = getHighlightColor(tCell.cColor)

                ''
                '' Draw Cells
                Using cellBrush As New SolidBrush(tCell.cColor)
                    g.FillRectangle(cellBrush, tCell.cRect)
                End Using
                Dim thisPen As New Pen(highlightColor, 1)

                If drawLockStatus = True Then
                    If tCell.IsLocked = True Then
                        ' The start cell never gets a lock mark.
                        If Not tCell.cIndex = _StartIdx(_Style) Then
                            Dim w, h As Integer
                            w = 6
                            h = 6
                            Dim width As Integer = tCell.cRect.Width
                            If tCell.cRect.Height < tCell.cRect.Width Then
                                width = tCell.cRect.Height
                            End If
                            ' Marks are 6x6 unless the cell's shorter side is 6 or less; then they
                            ' shrink to a third of it. For example, a 5x20 cell gives CInt(5/3) =
                            ' 2.
                            If width <= w Then
                                w = width / 3
                                h = width / 3
                            End If
                            Dim X, Y As Integer
                            If _Style = pStyle.patch16 Then
                                'draw the center
                                X = tCell.cRect.Left + CInt(tCell.cRect.Width / 2) - CInt(w / 2)
                                Y = tCell.cRect.Top + CInt(tCell.cRect.Height / 2) - CInt(h / 2)

                                g.DrawEllipse(thisPen, X, Y, w, h)
                            ElseIf _Style = pStyle.patch4 Then
                                ' In patch4, cells 0 and 2 are partly covered by start cell 3, so
                                ' their marks sit a third in from the outer edge. At 320x240, cell
                                ' 0 spans x 0-128 and cell 3 starts at x 64, so a mark centred at
                                ' x 43 stays in the visible part.
                                If tCell.cIndex = 0 Then
                                    'draw center-right
                                    X = tCell.cRect.Left + CInt(tCell.cRect.Width / 3) - CInt(w / 2)
                                    Y = tCell.cRect.Top + CInt(tCell.cRect.Height / 2) - CInt(h / 2)
                                ElseIf tCell.cIndex = 2 Then
                                    'draw center-left
                                    X = tCell.cRect.Left + CInt(tCell.cRect.Width * 2 / 3) - CInt(w / 2)
                                    Y = tCell.cRect.Top + CInt(tCell.cRect.Height / 2) - CInt(h / 2)
                                Else
                                    'draw center
                                    X = tCell.cRect.Left + CInt(tCell.cRect.Width / 2) - CInt(w / 2)
                                    Y = tCell.cRect.Top + CInt(tCell.cRect.Height / 2) - CInt(h / 2)
                                End If
                                g.DrawEllipse(thisPen, X, Y, w, h)
                            Else
                                'draw center
                                X = tCell.cRect.Left + CInt(tCell.cRect.Width / 2) - CInt(w / 2)
                                Y = tCell.cRect.Top + CInt(tCell.cRect.Height / 2) - CInt(h / 2)
                                g.DrawEllipse(thisPen, X, Y, w, h)
                            End If
                        End If
                    End If
                End If

                ' The border uses a 2 px pen on a rectangle inset by 1 px, so the line lies inside
                ' the cell.
                If drawSelectedCellBorder = True AndAlso _SelectCellList.Contains(tCell) Then
                    Dim v As Integer = 2
                    Dim R As New Rectangle(tCell.cRect.X + CInt(v / 2), tCell.cRect.Y + CInt(v / 2), tCell.cRect.Width - v, tCell.cRect.Height - v)
                    Dim thisPen2 As New Pen(highlightColor, v)
                    If _Style = pStyle.patch4 Then
                        Dim startCell As Cell_new = _Cells(_StartIdx(_Style))
                        If tCell.cIndex = 0 Then
                            ' At 320x240 this fills 66x100 from (62,70). Start cell 3 (x 64-256, y
                            ' 72-168) is painted later and covers the middle, leaving a 2 px
                            ' highlight rim where cell 0 meets the start cell. The branch for cell
                            ' 2 mirrors it at x 192-258.
                            Dim R2 = New Rectangle(startCell.cRect.X - v, startCell.cRect.Y - v, tCell.cRect.X + tCell.cRect.Width - startCell.cRect.X + v, tCell.cRect.Y + tCell.cRect.Height - 2 * startCell.cRect.Y + 2 * v)
                            g.FillRectangle(New SolidBrush(highlightColor), R2)
                        ElseIf tCell.cIndex = 2 Then
                            Dim R2 = New Rectangle(tCell.cRect.X, startCell.cRect.Y - v, startCell.cRect.X + startCell.cRect.Width + v - tCell.cRect.X, tCell.cRect.Height - 2 * (startCell.cRect.Y - tCell.cRect.Y) + 2 * v)
                            g.FillRectangle(New SolidBrush(highlightColor), R2)
                        End If
                        g.DrawRectangle(thisPen2, R)
                    ElseIf _Style = pStyle.patch16 Then
                        g.DrawRectangle(thisPen2, R)

                    Else
                        g.DrawRectangle(thisPen2, R)

                    End If
                    thisPen2.Dispose()
                End If
                thisPen.Dispose()

            Next i


            ' The duo halves are painted after the loop, so no cell fill covers them.
            If _DuoColors Then
                g.FillRectangle(New SolidBrush(DuoColor1), New Rectangle(DuoColorRect.Left, DuoColorRect.Top, CInt(DuoColorRect.Width / 2), DuoColorRect.Height))
                g.FillRectangle(New SolidBrush(DuoColor2), New Rectangle(DuoColorRect.Left + CInt(DuoColorRect.Width / 2), DuoColorRect.Top, CInt(DuoColorRect.Width / 2), DuoColorRect.Height))
            End If

            Return g

        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Picks a contrast colour for a cell. If at least two channels are above 127, the colour is
    ''' darkened to two thirds; otherwise each channel moves halfway to 255. For example,
    ''' (200,200,50) has two bright channels and gives (133,133,33), while (1,1,1) gives
    ''' (128,128,128).
    ''' </summary>
    Private Function getHighlightColor(ByVal cColor As Color) As Color
        Dim r, g, b As Integer
        Dim brightChannels As Integer

        Try
            ''
            '' Estimate the lightness of the color.
            ''
            r = cColor.R
            g = cColor.G
            b = cColor.B
            brightChannels = 0
            ' Int(127.5) is 127, so a channel counts as bright from 128 up.
            If r > Int(127.5) Then brightChannels += 1
            If g > Int(127.5) Then brightChannels += 1
            If b > Int(127.5) Then brightChannels += 1
            If brightChannels >= 2 Then
                'Darken the color
                r = r * 2 / 3
                g = g * 2 / 3
                b = b * 2 / 3
            Else
                'Lighten the color
                r = r + (255 - r) / 2
                g = g + (255 - g) / 2
                b = b + (255 - b) / 2
            End If
            ''
            '' Return the lighter/darker color
            ''
            Return Color.FromArgb(r, g, b)

        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Rebuilds every cell rectangle from the current control size, keeping each cell's colour and
    ''' lock by index. It reads the old cells by index, so the old list must hold at least as many
    ''' cells as the new layout. An empty list leaves the cells as they are after the control is
    ''' cleared to white.
    ''' </summary>
    Private Sub ResizePalette()
        Try
            Me.CreateGraphics.Clear(Color.White)
            If _Cells.Count = 0 Then Exit Sub
            Dim tmpList As New ArrayList
            Dim i As Integer
            'Store original cells in a list
            For i = 0 To _Cells.Count - 1
                tmpList.Add(_Cells(i).Clone)
            Next i

            Dim cSpacing As Integer
            Dim cSpacing2 As Integer

            If _Style = pStyle.patch16 Then
                _Cells = New CellList_new(pStyle.patch16)

                ' The widths in each row add up to Me.Width, because the last cell takes the
                ' remainder: at 320 a row is 80 + 5*32 + 80.
                cSpacing = 0.1 * Me.Width
                cSpacing2 = 0.25 * Me.Width
                Dim cellWidths As Integer()
                cellWidths = New Integer() {cSpacing2, cSpacing, cSpacing, cSpacing, _
                                                   cSpacing, cSpacing, Me.Width - (cSpacing2 + (5 * cSpacing)), cSpacing2, _
                                                   cSpacing * 5, Me.Width - (cSpacing2 + (5 * cSpacing)), cSpacing2, cSpacing, _
                                                   cSpacing, cSpacing, cSpacing, cSpacing, Me.Width - (cSpacing2 + (5 * cSpacing))}
                ' Rounding a third of the height can leave a strip: at height 250 each row is 83
                ' px, ending at 249.
                Dim cellHeight As Integer = 1 / 3 * Me.Height
                Dim xCoords As Integer()
                xCoords = New Integer() {0, cSpacing2, cSpacing2 + cSpacing * 1, cSpacing2 + cSpacing * 2, _
                                         cSpacing2 + cSpacing * 3, cSpacing2 + cSpacing * 4, cSpacing2 + cSpacing * 5, 0, _
                                         cSpacing2, cSpacing2 + cSpacing * 5, 0, cSpacing2, _
                                         cSpacing2 + cSpacing * 1, cSpacing2 + cSpacing * 2, cSpacing2 + cSpacing * 3, cSpacing2 + cSpacing * 4, _
                                         cSpacing2 + cSpacing * 5}

                Dim yCoords As Integer() = New Integer() {0, 0, 0, 0, 0, 0, 0, cellHeight, cellHeight, cellHeight, _
                                                         cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2}
                Dim R As Rectangle
                For i = 0 To 16
                    ' At 320x240, cSpacing is 32, cSpacing2 80 and cellHeight 80. That gives three
                    ' 80px rows of 7, 3 and 7 cells, and start cell 8 is the 160px-wide middle of
                    ' row two (x 80 to 240).
                    R = New Rectangle(xCoords(i), yCoords(i), cellWidths(i), cellHeight)
                    _Cells.Add(New Cell_new(CType(tmpList(i), Cell_new).cColor, i, R, CType(tmpList(i), Cell_new).IsLocked))

                Next

            ElseIf _Style = pStyle.patch4 Then
                _Cells = New CellList_new(pStyle.patch4)
                ' At 320x240 this gives full-height side columns for cells 0 and 2 (x 0-128 and
                ' 192-320), and cell 1 at x 128-192, y 0-72. Start cell 3 sits at x 64-256, y
                ' 72-168, overlapping both columns, and cell 4 at x 128-192, y 168-240.
                Dim cellWidths As Integer() = New Integer() {Me.Width * 0.4, Me.Width * 0.2, Me.Width - CInt(Me.Width * 0.6), Me.Width * 0.6, Me.Width * 0.2}
                Dim cellHeights As Integer() = New Integer() {Me.Height, Me.Height * 0.3, Me.Height, Me.Height * 0.4, Me.Height - CInt(Me.Height * 0.3) - CInt(Me.Height * 0.4)}
                Dim xCoords As Integer() = New Integer() {0, Me.Width * 0.4, CInt(Me.Width * 0.4) + cellWidths(1), Me.Width * 0.2, Me.Width * 0.4}
                Dim yCoords() As Integer = New Integer() {0, 0, 0, Me.Height * 0.3, CInt(Me.Height * 0.4) + CInt(Me.Height * 0.3)}
                Dim R As Rectangle
                For i = 0 To 4
                    R = New Rectangle(xCoords(i), yCoords(i), cellWidths(i), cellHeights(i))
                    _Cells.Add(New Cell_new(CType(tmpList(i), Cell_new).cColor, i, R, CType(tmpList(i), Cell_new).IsLocked))
                Next
            Else
                _Cells = New CellList_new(pStyle.MxN)
                Dim idx As Integer = 0
                ' Slot sizes are Floor of the control size over the grid count, and each rectangle
                ' is shrunk by the gap and offset by half of it. For example, 155 px over 5
                ' columns with gap 1 gives 31 px slots: x = 0 + n*31, width 30.
                Dim cHeight As Integer = Math.Floor(Me.Height / _M)
                Dim cWidth As Integer = Math.Floor(Me.Width / _N)
                Dim m, n As Integer
                For m = 0 To _M - 1
                    For n = 0 To _N - 1
                        'spacing by _cGap
                        Dim R As New Rectangle(Math.Floor(_cGap / 2) + n * cWidth, Math.Floor(_cGap / 2) + m * cHeight, cWidth - _cGap, cHeight - _cGap)
                        _Cells.Add(New Cell_new(CType(tmpList(idx), Cell_new).cColor, idx, R, CType(tmpList(idx), Cell_new).IsLocked))
                        idx += 1
                    Next n
                Next m
            End If

        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new cell list for the current style from fixed design rectangles, scales it to the
    ''' control with ResizePalette, then restores the old colours by index. When the new layout has
    ''' more cells, GenerateColors colours them all first and the old colours are written back over
    ''' the leading cells. Locks are not carried over.
    ''' </summary>
    Private Sub MakePalette()
        Dim tmpList As New ArrayList
        Dim i As Integer
        'Store original cells in a list
        For i = 0 To _Cells.Count - 1
            tmpList.Add(_Cells(i).cColor)
        Next i
        If _Style = pStyle.patch16 Then
            _Cells = New CellList_new(pStyle.patch16)
            ' The patch16 design is 400x300: rows of 100 + 5*40 + 100 px, each 100 px high.
            Dim cDist = 40
            Dim cellWidths As Integer() = New Integer() {100, cDist, cDist, cDist, cDist, cDist, 100, 100, cDist * 5, 100, _
                                   100, cDist, cDist, cDist, cDist, cDist, 100}
            Dim cellHeight = 100
            Dim xCoords As Integer() = New Integer() {0, 100, 100 + cDist * 1, 100 + cDist * 2, 100 + cDist * 3, 100 + cDist * 4, 100 + cDist * 5, 0, _
                                  100, 100 + cDist * 5, 0, 100, 100 + cDist * 1, 100 + cDist * 2, 100 + cDist * 3, 100 + cDist * 4, 100 + cDist * 5}
            Dim yCoords As Integer() = {0, 0, 0, 0, 0, 0, 0, cellHeight, cellHeight, cellHeight, _
                                   cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2, cellHeight * 2}
            Dim R As Rectangle
            For i = 0 To 16
                R = New Rectangle(xCoords(i), yCoords(i), cellWidths(i), cellHeight)
                _Cells.Add(New Cell_new(Color.AliceBlue, i, R, False))
            Next
        ElseIf _Style = pStyle.patch4 Then


            _Cells = New CellList_new(pStyle.patch4)
            ' The patch4 design is also 400x300, with start cell 3 at x 80-320, y 90-210
            ' overlapping both side columns.
            Dim cellWidths As Integer() = New Integer() {160, 80, 160, 240, 80}
            Dim cellHeights As Integer() = New Integer() {300, 90, 300, 120, 90}
            Dim xCoords As Integer() = New Integer() {0, 160, 240, 80, 160}
            Dim yCoords() As Integer = New Integer() {0, 0, 0, 90, 210}

            Dim R As Rectangle
            For i = 0 To 4
                R = New Rectangle(xCoords(i), yCoords(i), cellWidths(i), cellHeights(i))


                _Cells.Add(New Cell_new(Color.AliceBlue, i, R, False))
            Next

        Else
            _Cells = New CellList_new(pStyle.MxN)
            Dim idx As Integer = 0
            Dim m, n As Integer
            For m = 0 To _M - 1
                For n = 0 To _N - 1
                    ' These MxN rectangles only set the cell count; ResizePalette below rebuilds
                    ' each one from the control size.
                    Dim R As New Rectangle((n - 1) * (_cWidth + _cGap), (m - 1) * (_cHeight + _cGap), _cWidth, _cHeight)
                    _Cells.Add(New Cell_new(Color.AliceBlue, idx, R, False))
                    idx += 1
                Next n
            Next m
        End If

        ResizePalette()

        Dim j As Integer
        ' Going from 5 patch4 cells to 17 patch16 cells regenerates all 17, then puts the 5 old
        ' colours back into cells 0 to 4.
        If _Cells.Count > tmpList.Count Then '<-- fill in palette with random color if expanded 
            Console.WriteLine("Filling up palette with " & (_Cells.Count - tmpList.Count) & " random color(s)")
            GenerateColors(_MinSaturation, _MaxSaturation)
            For j = 0 To tmpList.Count - 1
                _Cells(j).cColor = tmpList(j)
            Next j
        ElseIf _Cells.Count < tmpList.Count Then '<-- originals are copied if palette is shrunk
            For j = 0 To _Cells.Count - 1
                _Cells(j).cColor = tmpList(j)
            Next j
        Else
            For j = 0 To tmpList.Count - 1
                _Cells(j).cColor = tmpList(j)
            Next j
        End If
    End Sub
#End Region

#Region "UI"
    ''' <summary>
    ''' Swaps colour and lock between two cells. Outside MxN, if either cell is the start cell,
    ''' StartColor takes the colour that arrived there, and the other cell, now holding the old
    ''' start colour, is locked. For example, dragging cell 2 onto patch16 cell 8 makes cell 2's
    ''' colour the start colour and locks cell 2. Errors are shown in a message box.
    ''' </summary>
    Private Sub CellsSwap(ByVal cell1 As Cell_new, ByVal cell2 As Cell_new)
        Try

            If cell1 Is Nothing Or cell2 Is Nothing Then Exit Sub
            If cell1.cIndex = cell2.cIndex Then Exit Sub
            Dim tmpColor As Color = cell1.cColor
            Dim tmpBool As Boolean = cell1.IsLocked

            cell1.cColor = cell2.cColor
            cell1.IsLocked = cell2.IsLocked

            cell2.cColor = tmpColor
            cell2.IsLocked = tmpBool

            If Not _Style = pStyle.MxN Then
                If cell1.cIndex = _StartIdx(_Style) Then
                    _StartColor = cell1.cColor
                    cell2.IsLocked = True
                ElseIf cell2.cIndex = _StartIdx(_Style) Then
                    _StartColor = cell2.cColor
                    cell1.IsLocked = True
                End If
            End If
            RaiseEvent PaletteControl_CellSwappedEvent(cell1.cIndex, cell2.cIndex)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Swap for mouse input. It looks up both cells by pixel point and ignores misses and same-cell
    ''' drops. In duo mode it also ignores drops touching the start cell, which the duo panels
    ''' cover. It snapshots before swapping, so each drag swap is one undo step.
    ''' </summary>
    Private Sub CellsSwap(ByVal c1 As Point, ByVal c2 As Point)
        Try
            Dim cell1, cell2 As Cell_new
            cell1 = _Cells(c1.X, c1.Y)
            cell2 = _Cells(c2.X, c2.Y)
            If cell1 Is Nothing Or cell2 Is Nothing Then Exit Sub
            If cell1.cIndex = cell2.cIndex Then Exit Sub
            If DuoColorMode = True AndAlso (cell1.cIndex = _StartIdx(_Style) Or cell2.cIndex = _StartIdx(_Style)) Then Exit Sub
            Snap()
            CellsSwap(cell1, cell2)
        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Events"
#Region "PaletteControl"
    Public Event PaletteControl_Event(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    Public Event PaletteControl_DragStartEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    Public Event PaletteControl_DragLeaveEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    Public Event PaletteControl_DragEnterEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    Public Event PaletteControl_DragDropEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)

    ''' <summary>
    ''' Raised from MouseUp with the dragged colours when a left drag ends outside the control
    ''' bounds.
    ''' </summary>
    Public Event PaletteControl_DropOutsideEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    ''' <summary>
    ''' PreGenerate and Generated bracket GenerateColors; both pass Nothing as sender and arguments.
    ''' </summary>
    Public Event PaletteControl_PreGenerateEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    Public Event PaletteControl_GeneratedEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    Public Event PaletteControl_NotifyEvent(ByVal msg As String)
    Public Event PaletteControl_CopyColorHEXToClipboard(ByVal hex As String)
    Public Event PaletteControl_CopyColorHEXFromClipboard(ByVal hex As String)
    Public Event PaletteControl_CellMovedEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    Public Event PaletteControl_SelectNewCellEvent(ByVal sender As Object, ByVal NewColorSelected As Color)
    ''' <summary>
    ''' Raised with Nothing as sender when StartColor is set, and when Undo or Redo restore it.
    ''' </summary>
    Public Event PaletteControl_NewStartColorEvent(ByVal sender As Object, ByVal NewStartColor As Color)

    ''' <summary>
    ''' Raised by a double-click: with the cell colour for a static palette, or with the new start
    ''' colour otherwise.
    ''' </summary>
    Public Event PaletteControl_DoubleClickEvent(ByVal StartColor As Color)
    ''' <summary>
    ''' Called on New Layout
    ''' </summary>
    ''' <remarks></remarks>
    Public Event PaletteControl_LayoutChangeEvent(ByVal fromStyle As pStyle, ByVal toStyle As pStyle)
    ''' <remarks>Deprecated. Use CellSwapped</remarks>
    Public Event PaletteControl_DragDopEvent(ByVal sender As System.Object, ByVal e As PaletteControl_new_EventArgs)
    ''' <summary>
    ''' Called whenever swap occurs
    ''' </summary>
    ''' <param name="Cell1_Idx"></param>
    ''' <param name="Cell2_Idx"></param>
    ''' <remarks></remarks>
    Public Event PaletteControl_CellSwappedEvent(ByVal Cell1_Idx As Integer, ByVal Cell2_Idx As Integer)
    ''' <param name="UndoListCount"></param>
    ''' <remarks></remarks>
    Public Event PaletteControl_UndoEnabledEvent(ByVal sender As Object, ByVal UndoListCount As Integer)
    ''' <param name="RedoListCount"></param>
    ''' <remarks></remarks>
    Public Event PaletteControl_RedoEnabledEvent(ByVal sender As Object, ByVal RedoListCount As Integer)

    Public Event PaletteControl_ColorPropertiesEvent(ByVal cellIndex As Integer, ByVal cellColor As Drawing.Color)
#End Region
#End Region

#Region "Initiations"
    ''' <summary>
    ''' Create a Blank Palette Control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MakePalette()
        ' The duo overlay starts hidden. MouseDown is wired here by AddHandler rather than
        ' Handles, so every constructor gets it through Me.New.
        pnDuoColors.Visible = False
        AddHandler Me.MouseDown, AddressOf PaletteControl_new_MouseDown
    End Sub
    ''' <summary>
    ''' Builds a palette from stored tables. The style and geometry come from the arguments through
    ''' SetPaletteStyle. Colours and locks are then copied by integer key for each index the tables
    ''' cover, and the lock table may be Nothing.
    ''' </summary>
    Public Sub New(ByVal FromColorHT As Hashtable, ByVal FromIsLockedHT As Hashtable, ByVal FromStartColor As Color, ByVal StaticPalette As Boolean, ByVal palStyle As pStyle, ByVal Rows As Integer, ByVal Cols As Integer, ByVal cellWidth As Integer, ByVal cellHeight As Integer, ByVal cellGap As Integer, ByVal dColor As Integer, ByVal dLightness As Integer)
        Me.New()
        _staticPalette = StaticPalette
        _cWidth = cellWidth
        _cHeight = cellHeight
        _cGap = cellGap
        _dL = dLightness
        _dC = dColor
        SetPaletteStyle(palStyle, Rows, Cols, _cWidth, _cHeight, _cGap)
        Dim i As Integer
        ' For patch styles StartIndex is 8 or 3, so the start colour is first read from the table;
        ' the final assignment below then replaces it with FromStartColor.
        If Not StartIndex <= 0 Then _StartColor = CType(FromColorHT(StartIndex), Color)
        For i = 0 To _Cells.Count - 1
            If i < FromColorHT.Count Then _Cells(i).cColor = CType(FromColorHT(i), Color)
            If FromIsLockedHT IsNot Nothing AndAlso i < FromIsLockedHT.Count Then _Cells(i).IsLocked = CType(FromIsLockedHT(i), Boolean)
        Next i
        _StartColor = FromStartColor
    End Sub
    ''' <summary>
    ''' Converts an older PaletteControl. It maps the old style and copies the MxN geometry, then
    ''' requires equal cell counts before copying colours, locks and the start colour by index. A
    ''' count mismatch throws.
    ''' </summary>
    Public Sub New(ByVal OldPalette As PaletteControl)
        Me.New()
        If OldPalette.Style = PaletteStyle.Patch16 Then
            SetPaletteStyle(pStyle.patch16, 1, 1, 1, 1, 0)
        ElseIf OldPalette.Style = PaletteStyle.Patch4 Then
            SetPaletteStyle(pStyle.patch4, 1, 1, 1, 1, 0)
        Else
            _cWidth = OldPalette.CellSize.Width
            _cHeight = OldPalette.CellSize.Height
            _cGap = OldPalette.Gaps
            _M = OldPalette.CellsRow
            _N = OldPalette.CellsColumn
            ' Rows and Cols read back the _M and _N values just copied from the old palette.
            SetPaletteStyle(pStyle.MxN, Rows, Cols, _cWidth, _cHeight, _cGap)
        End If
        If OldPalette.Cells.Count <> _Cells.Count Then Throw New Exception("Color counts not matched. Unable to load palette from old format.")
        _StartColor = OldPalette.pColor
        Dim i As Integer
        Dim cell As Cell_new
        For i = 0 To OldPalette.Cells.Count - 1
            cell = _Cells(i)
            cell.cColor = CType(OldPalette.Cells.GetCell(i), Cell).cColor
            cell.IsLocked = CType(OldPalette.Cells.GetCell(i), Cell).isLocked
        Next i
        Repaint(True, True)
    End Sub


#End Region

#Region "Main Control Events"
    ''' <summary>
    ''' With Ctrl held alone, A selects all, C copies and V pastes the first selected cell's hex;
    ''' Escape clears the selection. Errors clear the selection and are rethrown with a key-input
    ''' prefix.
    ''' </summary>
    Private Sub PaletteControl_new_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim i As Integer
        Try
            If Control.ModifierKeys = Keys.Control Then
                If e.KeyCode = Keys.A Then
                    'Select All
                    _SelectCellList.Clear()
                    For i = 0 To _Cells.Count - 1
                        _SelectCellList.Add(_Cells(i))
                    Next i
                    Repaint(True, True)
                ElseIf e.KeyCode = Keys.C Then
                    CopyHEX()
                ElseIf e.KeyCode = Keys.V Then
                    PasteHEX()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                _SelectCellList.Clear()
                Repaint(True, True)
            End If
        Catch ex As Exception
            _SelectCellList.Clear()
            Throw New Exception("[ERROR] Key-Input: " & vbCr & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' On load the layout is rebuilt and colours are generated for it before the first paint.
    ''' </summary>
    Private Sub PaletteControl_new_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MakePalette()
        GenerateColors(_MinSaturation, _MaxSaturation)
        Repaint(True, True)
    End Sub
    ''' <summary>
    ''' Selection borders are drawn only while the control has focus; losing focus repaints without
    ''' them.
    ''' </summary>
    Private Sub PaletteControl_new_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Repaint(True, True)
    End Sub
    Private Sub PaletteControl_new_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Repaint(True, False)
    End Sub
    ''' <summary>
    ''' Ignored with Shift held. A static palette only hands on the cell's colour; otherwise
    ''' StartColor is assigned before the MxN start index moves, so its snapshot and regeneration
    ''' still see the previous start cell.
    ''' </summary>
    Private Sub PaletteControl_new_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        If Control.ModifierKeys = _ModKeys_AddToSelection Then Exit Sub
        If _Cells(e.X, e.Y) Is Nothing Then Exit Sub
        If _staticPalette Then RaiseEvent PaletteControl_DoubleClickEvent(_Cells(e.X, e.Y).cColor) : Exit Sub
        StartColor = _Cells(e.X, e.Y).cColor
        If _Style = pStyle.MxN Then
            ' The stored index is what Repaint and StartIndex use for MxN from now on.
            _StartIdx(_Style) = _Cells(e.X, e.Y).cIndex
        End If
        RaiseEvent PaletteControl_DoubleClickEvent(StartColor)
    End Sub
    ''' <summary>
    ''' A left press over a cell starts a drag. A drop outside hands on the selected colours when the
    ''' pressed cell is selected, else the pressed cell's colour.
    ''' </summary>
    Private Sub PaletteControl_new_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Right and middle presses, and presses outside any cell, start no drag.
        If e.Button <> Windows.Forms.MouseButtons.Left OrElse _Cells(e.X, e.Y) Is Nothing Then Exit Sub
        _DraggedPoint = e.Location
        _DragColorList.Clear()
        ' Pressing on a selected cell drags the whole selection's colours; otherwise only this
        ' cell's colour.
        If _SelectCellList.Contains(_Cells(e.X, e.Y)) Then
            _DragColorList.AddRange(SelectedColors)
        Else
            _DragColorList.Add(_Cells(e.X, e.Y).cColor)
        End If
    End Sub
    Private Sub PaletteControl_new_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' While a drag is active, each move paints a 3 px white dot at the pointer, and the next
        ' Repaint paints over the trail. The SizeAll cursor suppresses the trail.
        If _DraggedPoint = Nothing Or Me.Cursor = Cursors.SizeAll Then Exit Sub
        Dim g As Graphics = Me.CreateGraphics
        g.DrawEllipse(Pens.White, e.X, e.Y, 3, 3)
        g.Dispose()
    End Sub
    ''' <summary>
    ''' A right release selects the cell under the pointer alone, unless it is already selected, so
    ''' the context menu acts on it. A left release updates the selection, then ends any drag.
    ''' Release outside the bounds raises DropOutsideEvent; release inside swaps the pressed and
    ''' released cells.
    ''' </summary>
    Private Sub PaletteControl_new_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If _Cells.Count = 0 Then Exit Sub
        Dim tmpCell As Cell_new
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Not _SelectCellList.Contains(_Cells(e.X, e.Y)) And Not _Cells(e.X, e.Y) Is Nothing Then
                _SelectCellList.Clear()
                _SelectCellList.Add(_Cells(e.X, e.Y))

                RaiseEvent PaletteControl_SelectNewCellEvent(Nothing, _Cells(e.X, e.Y).cColor)
            End If
        Else
            tmpCell = _Cells(e.X, e.Y)

            If Not tmpCell Is Nothing Then
                If Not Control.ModifierKeys = Keys.Shift Then
                    ' Ctrl toggles the lock and keeps the selection, Shift keeps the selection,
                    ' and a plain click clears it.
                    If Control.ModifierKeys = Keys.Control Then
                        _Cells(e.X, e.Y).IsLocked = Not (_Cells(e.X, e.Y).IsLocked)
                    Else
                        _SelectCellList.Clear()
                    End If
                End If
                ' With Ctrl or Shift, clicking a selected cell removes it. Without them the list
                ' was just cleared, so the cell becomes the only selection.
                If _SelectCellList.Contains(tmpCell) Then
                    _SelectCellList.Remove(tmpCell)

                Else
                    _SelectCellList.Add(tmpCell)
                    RaiseEvent PaletteControl_SelectNewCellEvent(Nothing, tmpCell.cColor)
                End If

            End If

            If _DraggedPoint = Nothing Then Exit Sub
            ' The bounds include Width and Height, so a release exactly on the right or bottom
            ' edge counts as inside.
            If e.X < 0 Or e.Y < 0 Or e.X > Me.Width Or e.Y > Me.Height Then
                Try
                    If _DragColorList.Count > 0 Then
                        Dim evtArgs As New PaletteControl_new_EventArgs(_DragColorList)
                        _DraggedPoint = Nothing
                        RaiseEvent PaletteControl_DropOutsideEvent(Nothing, evtArgs)
                    End If

                Catch ex As Exception
                    Throw New Exception(ex.ToString)
                End Try
            Else
                ' CellsSwap ignores a release over the pressed cell or outside any cell, so a
                ' plain click swaps nothing.
                CellsSwap(_DraggedPoint, New Point(e.X, e.Y))
            End If
        End If
        Repaint(True, True)

        ' Cleared in every path, so the next mouse move draws no trail.
        _DraggedPoint = Nothing
    End Sub
    Private Sub PaletteControl_new_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Repaint(True, True)
    End Sub
#End Region

#Region "Context Menu Events"
    ''' <summary>
    ''' The size arguments are ignored for patch styles.
    ''' </summary>
    Private Sub ctxLayout4Patch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxLayout4Patch.Click
        SetPaletteStyle(pStyle.patch4, 1, 1, 1, 1, 0)
    End Sub
    Private Sub ctxLayout16Patch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxLayout16Patch.Click
        SetPaletteStyle(pStyle.patch16, 1, 1, 1, 1, 0)
    End Sub
    Private Sub ctxProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxProperties.Click
        ' Runs only with exactly one selected cell, whose cIndex is used for each format.
        If _SelectCellList.Count = 1 Then
            Dim sIdx As Integer = CType(_SelectCellList(0), Cell_new).cIndex
            Dim strProperties As String = "Name" & vbTab & ": " & GetColorValue(ColorFormat.ColorName, sIdx) & vbCr & "RGB" & vbTab & ": " & GetColorValue(ColorFormat.RGB, sIdx) & vbCr & "HEX" & vbTab & ": #" & GetColorValue(ColorFormat.HEX, sIdx) & vbCr & "HSB" & vbTab & ": " & GetColorValue(ColorFormat.HSB, sIdx) & vbCr & "CMYK" & vbTab & ": " & GetColorValue(ColorFormat.CMYK, sIdx)
            MsgBox(strProperties, MsgBoxStyle.OkOnly, "Color Properties")
        End If
    End Sub
    ''' <summary>
    ''' Flips each selected cell's lock on its own, so a mixed selection is inverted cell by cell
    ''' rather than set to one state. No snapshot is taken.
    ''' </summary>
    Private Sub ctxLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxLock.Click
        Dim tmpCell As Cell_new
        For Each tmpCell In _SelectCellList
            tmpCell.IsLocked = Not tmpCell.IsLocked
        Next
        Repaint(True, True)
    End Sub
    Private Sub ctxSlim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxSlim.Click
        ' 25 rows of 5 cells, each 30x30 with 1 px gaps, giving a 155x775 control.
        SetPaletteStyle(pStyle.MxN, 25, 5, 30, 30, 1)
    End Sub
    Private Sub ctxNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxNormal.Click
        SetPaletteStyle(pStyle.MxN, 1, 8, 30, 30, 0)
    End Sub
    Private Sub ctxLockAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxLockAll.Click
        Dim tmpCell As Cell_new
        For Each tmpCell In _Cells.Values
            tmpCell.IsLocked = True
        Next
        Repaint(True, True)
    End Sub
    Private Sub ctxUnlockAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxUnlockAll.Click
        Dim tmpCell As Cell_new
        For Each tmpCell In _Cells.Values
            tmpCell.IsLocked = False
        Next
        Repaint(True, True)
    End Sub
    ''' <summary>
    ''' Copy, paste and properties act on the first selected cell, so they are enabled only when
    ''' exactly one cell is selected.
    ''' </summary>
    Private Sub ctxCellList_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxCellList.Opening
        If _SelectCellList.Count <> 1 Then
            ctxCopyHEX.Enabled = False
            ctxPasteHEX.Enabled = False
            ctxProperties.Enabled = False
        Else
            ctxCopyHEX.Enabled = True
            ctxPasteHEX.Enabled = True
            ctxProperties.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each duo panel colour change regenerates the palette, unless _ignoreEvent is set.
    ''' </summary>
    Private Sub DuoColors_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnColor1.BackColorChanged, pnColor2.BackColorChanged
        If _ignoreEvent Then
            Exit Sub
        Else
            GenerateColors(_MinSaturation, _MaxSaturation)
        End If
    End Sub
    Private Sub ctxCopyHEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxCopyHEX.Click
        CopyHEX()
    End Sub

    Private Sub ctxPasteHEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPasteHEX.Click
        PasteHEX()
    End Sub
    Private Sub ctxDuo_Properties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxDuo_Properties.Click

        Dim cColor As Drawing.Color
        ' Tag is set to 1 or 2 by the panel MouseDown handlers to record which half opened the
        ' menu. With any other tag the colour stays Color.Empty and the handler exits.
        If ctxDuoColor.Tag = 1 Then
            cColor = pnColor1.BackColor
        ElseIf ctxDuoColor.Tag = 2 Then
            cColor = pnColor2.BackColor
        Else
            Console.WriteLine("No tag")
        End If
        If cColor = Nothing Then Exit Sub
        Dim iC, iM, iY, iK As Byte
        Dim iH, iS_, iB As Double
        _gc.RGBtoCMYK(cColor.R, cColor.G, cColor.B, iC, iM, iY, iK)
        _gc.RGBtoHSB(cColor, iH, iS_, iB)
        Dim strProperties As String = "Name" & vbTab & ": " & _gc.RGBtoColorName(_gcFileIO.htColors, cColor.R, cColor.G, cColor.B) & vbCr & "RGB" & vbTab & ": " & cColor.R & "," & cColor.G & "," & cColor.B & vbCr & "HEX" & vbTab & ": #" & _gc.RGBtoHEX(cColor.R, cColor.G, cColor.B) & vbCr & "HSB" & vbTab & ": " & CInt(iH) & "," & CInt(iS_ * 100) & "," & CInt(iB * 100) & vbCr & "CMYK" & vbTab & ": " & iC & "," & iM & "," & iY & "," & iK
        MsgBox(strProperties, MsgBoxStyle.OkOnly, "Color Properties")
    End Sub
    Private Sub ctxDuo_PickColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxDuo_PickColor.Click
        Dim cColor As Drawing.Color
        Dim tR, tG, tB As Byte
        ' A cancelled picker leaves Color.Empty, which ends the handler.
        If ColorPicker.PickColor(tR, tG, tB) Then cColor = Color.FromArgb(tR, tG, tB)
        If cColor = Nothing Then Exit Sub

        If ctxDuoColor.Tag = 1 Then
            ' Assigning the panel colour triggers regeneration through DuoColors_ColorChanged.
            pnColor1.BackColor = cColor
        ElseIf ctxDuoColor.Tag = 2 Then
            pnColor2.BackColor = cColor
        Else
            Console.WriteLine("No tag")
        End If
        Me.Focus()
    End Sub
    Private Sub ctxDuo_CopyHEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxDuo_CopyHEX.Click
        Dim pnColor As Panel
        Try
            If ctxDuoColor.Tag = 1 Then
                pnColor = pnColor1
            ElseIf ctxDuoColor.Tag = 2 Then
                pnColor = pnColor2
            Else
                Exit Sub
            End If
            Dim sHEX As String = _gc.RGBtoHEX(pnColor.BackColor.R, pnColor.BackColor.G, pnColor.BackColor.B)
            Clipboard.SetText(sHEX)
            RaiseEvent PaletteControl_CopyColorHEXToClipboard(sHEX)
        Catch ex As Exception
            Console.WriteLine("Clipboard inaccessible.")
        End Try
    End Sub
    Private Sub ctxDuo_PasteHEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxDuo_PasteHEX.Click
        Dim R, G, B As Byte
        Dim pnColor As Panel
        Try
            If ctxDuoColor.Tag = 1 Then
                pnColor = pnColor1
            ElseIf ctxDuoColor.Tag = 2 Then
                pnColor = pnColor2
            Else
                Exit Sub
            End If
            ' The clipboard text goes to HEXtoRGB as it is, without the # stripping PasteHEX does;
            ' failures only log to the console.
            _gc.HEXtoRGB(Clipboard.GetText, R, G, B)
            pnColor.BackColor = Color.FromArgb(R, G, B)
            RaiseEvent PaletteControl_CopyColorHEXFromClipboard(Clipboard.GetText)
        Catch ex As Exception
            Console.WriteLine("Clipboard inaccessible.")
        End Try
    End Sub

    ''' <summary>
    ''' Any mouse button on a duo half opens its menu at the pointer and records which half through
    ''' Tag.
    ''' </summary>
    Private Sub pnColor1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnColor1.MouseDown
        ctxDuoColor.Tag = 1
        ctxDuoColor.Show(CType(sender, Control), e.X, e.Y)
    End Sub
    Private Sub pnColor2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnColor2.MouseDown
        ctxDuoColor.Tag = 2
        ctxDuoColor.Show(CType(sender, Control), e.X, e.Y)
    End Sub
#End Region
#End Region
End Class
