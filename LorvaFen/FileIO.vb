Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text.Encoding
Imports System.Text
Public Class FileIO

    Private _ProgName As String = ""
    Private _ProgVersion As String = ""
    Private _FileFormat As PaletteControl_new.FileIOFormat
    Private _FileName As String = ""
    Private _htColors As New Hashtable
    Private _ColorNamesByRGBFilename As String = "ColorNamesByRGB.txt"
    Private _ASEbytes As New Hashtable
    Private _ASE0to255ByteValuesFilename As String = "ASE_0_255.txt"

    Public Property htColors() As Hashtable
        Get
            Return _htColors
        End Get
        Set(ByVal value As Hashtable)
            _htColors = value
        End Set
    End Property

    Public Property ASEbytes() As Hashtable
        Get
            Return _ASEbytes
        End Get
        Set(ByVal value As Hashtable)
            _ASEbytes = value
        End Set
    End Property

    Public Sub New()
        'load _htColors etc.
        Try
            ' Both tables are read from beside the executable. A missing file throws from the
            ' constructor, so no FileIO can be built without them.
            Dim reader As StreamReader = File.OpenText(Application.StartupPath & "\" & _ColorNamesByRGBFilename)
            Dim delim As Char = vbTab
            Dim InputLine As String
            While reader.Peek <> (-1)
                InputLine = reader.ReadLine
                Dim delim1, delim2, delim3 As Integer
                Dim sKey, sR, sG, sB As String
                delim1 = InputLine.IndexOf(delim)
                delim2 = InputLine.IndexOf(delim, delim1 + 1)
                delim3 = InputLine.IndexOf(delim, delim2 + 1)
                sKey = InputLine.Substring(0, delim1)
                sR = InputLine.Substring(delim1 + 1, delim2 - delim1 - 1)
                sG = InputLine.Substring(delim2 + 1, delim3 - delim2 - 1)
                sB = InputLine.Substring(delim3 + 1, InputLine.Length - delim3 - 1)
                ' If a name is repeated, the first line's color wins. A line with fewer than three
                ' tabs makes Substring throw, and a channel above 255 makes CByte throw. Either
                ' aborts the constructor with the wrapped error.
                If Not _htColors.Contains(sKey) Then
                    _htColors.Add(sKey, Color.FromArgb(CByte(sR), CByte(sG), CByte(sB)))
                End If
            End While
            reader.Close()

        Catch exc As Exception
            Throw New Exception("[Error] Unable to retrieve Color Names from File." & vbCr & exc.ToString)
        End Try

        Try
            Dim reader As StreamReader = File.OpenText(Application.StartupPath & "\" & _ASE0to255ByteValuesFilename)
            Dim delim As Char = vbTab
            Dim InputLine As String
            ' cnt stops at 255, so every line after the 256th maps to key 255 and is dropped by
            ' the Contains check. Only the first 256 lines are used, keyed 0 to 255 by line order.
            Dim cnt As Byte = 0
            While reader.Peek <> (-1)
                InputLine = reader.ReadLine
                Dim delim1, delim2, delim3 As Integer
                Dim sF, sR, sG, sB As Byte
                delim1 = InputLine.IndexOf(delim)
                delim2 = InputLine.IndexOf(delim, delim1 + 1)
                delim3 = InputLine.IndexOf(delim, delim2 + 1)
                sF = CByte(InputLine.Substring(0, delim1))
                sR = CByte(InputLine.Substring(delim1 + 1, delim2 - delim1 - 1))
                sG = CByte(InputLine.Substring(delim2 + 1, delim3 - delim2 - 1))
                sB = CByte(InputLine.Substring(delim3 + 1, InputLine.Length - delim3 - 1))
                Dim aryBytes(3) As Byte
                aryBytes(0) = sF
                aryBytes(1) = sR
                aryBytes(2) = sG
                aryBytes(3) = sB
                ' The value is a 4-byte array; SavePalToASE writes exactly four bytes from each
                ' entry.
                If Not _ASEbytes.Contains(cnt) Then
                    _ASEbytes.Add(cnt, aryBytes)
                End If
                If cnt < 255 Then cnt += 1
            End While
            reader.Close()

        Catch exc As Exception
            Throw New Exception("[Error] Unable to retrieve ASE Byte Values from File." & vbCr & exc.ToString)
        End Try

    End Sub

    Public Function Load(ByVal FileName As String) As PaletteControl_new
        'this will try to load both types of 'Palette' files

        Try
            'first try XML - if fails try old format from below
            Dim oldPCN As PaletteControl_new = loadPalFromXML(FileName)

            ' loadPalFromOldFormat may also return Nothing, so callers of Load must handle a
            ' Nothing result as well as exceptions.
            If oldPCN Is Nothing Then 'try to load as the old file format
                oldPCN = loadPalFromOldFormat(FileName)
                Return oldPCN
            Else
                Return oldPCN
            End If
        Catch exc As Exception
            ' Every failure reaches the caller as a plain Exception whose message is the inner
            ' exception's full text.
            Throw New Exception(exc.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Layout and geometry copied from the palette so the XML writer needs no reference to the
    ''' control.
    ''' </summary>
    Friend Structure FileDataToSave
        Public PaletteStyle As String
        Public StartColor As Color
        Public dC As Integer
        Public dL As Integer
        Public cWidth As Integer
        Public cHeight As Integer
        Public cGap As Integer
        Public cRows As Integer
        Public cColumns As Integer
    End Structure

    Public Function SaveAs(ByVal Palette As PaletteControl_new, ByVal FileName As String, ByVal FileFormat As PaletteControl_new.FileIOFormat) As String
        'first save off things for future use
        'save current FileIO format to _FileFormat
        _FileFormat = FileFormat
        'save current FileName to _FileName
        _FileName = FileName

        'fill FileDataToSave structure
        'Save global data Button data
        Dim DataToSave As New FileDataToSave
        DataToSave.StartColor = Palette.StartColor
        DataToSave.dC = Palette.dC
        DataToSave.dL = Palette.dL
        DataToSave.cWidth = Palette.cWidth 'button width
        DataToSave.cHeight = Palette.cHeight 'button height
        DataToSave.cGap = Palette.cGap 'button gap
        DataToSave.cRows = Palette.Rows
        DataToSave.cColumns = Palette.Cols

        'save style
        Select Case Palette.Style
            Case PaletteControl_new.pStyle.MxN
                DataToSave.PaletteStyle = "MxN"
            Case PaletteControl_new.pStyle.patch16
                DataToSave.PaletteStyle = "16patch"
            Case PaletteControl_new.pStyle.patch4
                DataToSave.PaletteStyle = "4patch"
            Case Else
                ' Any other style is saved as MxN, so it reloads as MxN.
                DataToSave.PaletteStyle = "MxN"
        End Select

        'do some simple Error checking e.g. invalid cell count in either array
        If Palette.ColorsList.Count <> Palette.ColorNamesList.Count Or _
        Palette.ColorsList.Count <> Palette.IsLockedList.Count Then
            MsgBox("[Error] Invalid entry's count in Color/Name/Lock array sets.", vbCritical)
            Return ""
        End If
        'save in the chosen format
        Select Case FileFormat
            Case PaletteControl_new.FileIOFormat.QUABEZA_2_PAL
                Return ""
            Case PaletteControl_new.FileIOFormat.QUABEZA_3_PAL
                savePalAsXML(Palette.ColorsList, Palette.ColorNamesList, Palette.IsLockedList, FileName, "", DataToSave)
            Case PaletteControl_new.FileIOFormat.ADOBE_ACO
                SavePaltoACO(Palette.ColorsList, Palette.ColorNamesList, FileName)
            Case PaletteControl_new.FileIOFormat.ADOBE_ASE
                SavePalToASE(Palette.ColorsList, FileName)
            Case PaletteControl_new.FileIOFormat.GIMP_GPL
                savePalToGIMP(Palette.ColorsList, FileName, "", "")
            Case PaletteControl_new.FileIOFormat.IMAGE_BMP
                SaveToImage(Palette, FileName, ImageFormat.Bmp)
            Case PaletteControl_new.FileIOFormat.IMAGE_GIF
                SaveToImage(Palette, FileName, ImageFormat.Gif)
            Case PaletteControl_new.FileIOFormat.IMAGE_JPG
                SaveToImage(Palette, FileName, ImageFormat.Jpeg)
            Case PaletteControl_new.FileIOFormat.IMAGE_PNG
                SaveToImage(Palette, FileName, ImageFormat.Png)
            Case PaletteControl_new.FileIOFormat.IMAGE_LIST
                Return ""
            Case Else
                Return ""
        End Select
        ' The file name is returned for every saved format; "" means nothing was saved.
        Return _FileName
    End Function

    Friend Function writeElementXML(ByVal tag As String, ByVal value As String) As String
        '<tag>value</tag>
        Return "<" & tag & ">" & System.Security.SecurityElement.Escape(value) & "</" & tag & ">"
    End Function

    ''' <summary>
    ''' Builds the whole document as one string and writes it in a single call. Write errors are
    ''' shown in a message box and not rethrown; SaveAs then returns "".
    ''' </summary>
    Friend Sub savePalAsXML(ByVal ColorsList As ArrayList, ByVal ColorNamesList As ArrayList, ByVal IsLockedList As ArrayList, ByVal fileName As String, ByVal authorName As String, ByVal DataToSave As FileDataToSave)
        Dim g As New LorvaFen
        Dim s As Char = vbLf
        'XML format
        '<?xml version="1.0" encoding="ISO-8859-1"?>
        '<palette>
        '<pVersion>quabeZa v3</pVersion>
        '<pName>Colors2</pName>
        '<pAuthor></pAuthor>
        '<pColor>
        '	<pR>0</pR>
        '	<pG>0</pG>
        '	<pB>0</pB>
        '	<pHEX>000000</pHEX>
        '</pColor>
        '<pTags></pTags>
        '<pDate>3/22/2008 10:13:31 PM</pDate>
        '<pLayout>4patch</pLayout>
        '<pC>6</pC>
        '<pL>6</pL>
        '<cWidth>56</cWidth>
        '<cHeight>18</cHeight>
        '<cGap>3</cGap>
        '<cRows>12</cRows>
        '<cCols>4</cCols>
        '<cCell>
        '	<cName>color0</cName>
        '	<cIsLocked>0</cIsLocked>
        '	<cColor>
        '		<cR>72</cR>
        '		<cG>53</cG>
        '		<cB>35</cB>
        '		<cHEX>483523</cHEX>
        '	</cColor>
        '</cCell>

        'write header
        Dim pName As String = fileName
        Dim pVersion As String = _ProgName & " v" & _ProgVersion
        Dim pAuthor As String = authorName
        Dim PColor As Color = DataToSave.StartColor
        Dim pR As Byte = PColor.R
        Dim pG As Byte = PColor.G
        Dim pB As Byte = PColor.B
        Dim pHEX As String = g.RGBtoHEX(PColor.R, PColor.G, PColor.B)
        Dim pTags As String = ""
        ' This is the date only, with a midnight time, formatted in the current culture.
        Dim pDate As String = Date.Now.Date.ToString
        Dim pLayout As String = DataToSave.PaletteStyle
        Dim pC As Integer = DataToSave.dC
        Dim pL As Integer = DataToSave.dL

        Dim h As String = "<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & s
        h &= "<palette>" & s
        h &= writeElementXML("pVersion", pVersion) & s
        ' The full path passed in is stored as the name.
        h &= writeElementXML("pName", pName) & s
        h &= writeElementXML("pAuthor", pAuthor) & s
        h &= "<pColor>" & s
        h &= writeElementXML("pR", pR.ToString) & s
        h &= writeElementXML("pG", pG.ToString) & s
        h &= writeElementXML("pB", pB.ToString) & s
        h &= writeElementXML("pHEX", pHEX) & s
        h &= "</pColor>" & s
        h &= writeElementXML("pTags", pTags) & s
        h &= writeElementXML("pDate", pDate) & s
        h &= writeElementXML("pLayout", pLayout) & s
        h &= writeElementXML("pC", pC.ToString) & s
        h &= writeElementXML("pL", pL.ToString) & s
        h &= writeElementXML("cWidth", DataToSave.cWidth.ToString) & s
        h &= writeElementXML("cHeight", DataToSave.cHeight.ToString) & s
        h &= writeElementXML("cGap", DataToSave.cGap.ToString) & s
        h &= writeElementXML("cRows", DataToSave.cRows.ToString) & s
        h &= writeElementXML("cCols", DataToSave.cColumns.ToString) & s

        'do cell info
        Dim i As Integer
        Dim cColor As Color
        Dim cName As String
        Dim cIsLocked As Integer
        For i = 0 To ColorsList.Count - 1
            h &= "<cCell>" & s
            cColor = DirectCast(ColorsList(i), System.Drawing.Color)
            ' Cell names are written by index, and loading takes no data from cName beyond its
            ' count.
            cName = "color" & i
            h &= writeElementXML("cName", cName) & s
            cIsLocked = 0
            If CBool(IsLockedList(i)) Then cIsLocked = 1
            h &= writeElementXML("cIsLocked", cIsLocked.ToString) & s
            h &= "<cColor>" & s
            h &= writeElementXML("cR", cColor.R.ToString) & s
            h &= writeElementXML("cG", cColor.G.ToString) & s
            h &= writeElementXML("cB", cColor.B.ToString) & s
            h &= writeElementXML("cHEX", g.RGBtoHEX(cColor.R, cColor.G, cColor.B)) & s
            h &= "</cColor>" & s
            h &= "</cCell>" & s
        Next
        h &= "</palette>"

        'write it
        Try
            Dim sw As New StreamWriter(fileName, False, Encoding.GetEncoding("ISO-8859-1"))
            With sw
                .Write(h)
                .Close()
            End With
        Catch ex As Exception
            MsgBox("FileIO Error: " & ex.ToString, MsgBoxStyle.Critical)
            _FileName = ""
        End Try

    End Sub

    Friend Function loadPalFromOldFormat(ByVal filename As String) As PaletteControl_new
        Try
            Dim oldPC As New PaletteControl(PaletteStyle.Patch16, Color.AliceBlue)
            ' A False return from loadFromFile gives Nothing rather than an exception.
            If oldPC.loadFromFile(filename) Then
                Dim newPCN As New PaletteControl_new(oldPC)
                Return newPCN
            Else
                Return Nothing
            End If
        Catch exc As Exception
            Throw New Exception("Unknown File Format:" & vbCr & exc.ToString)
        End Try
    End Function

    Friend Function loadPalFromXML(ByVal FileName As String) As PaletteControl_new

        '<?xml version="1.0" encoding="ISO-8859-1"?>
        '<palette>
        '<pVersion>quabeZa v3.0.0.0</pVersion>
        '<pName>Colors2</pName>
        '<pAuthor></pAuthor>
        '<pColor>
        '	<pR>0</pR>
        '	<pG>0</pG>
        '	<pB>0</pB>
        '	<pHEX>000000</pHEX>
        '</pColor>
        '<pTags></pTags>
        '<pDate>3/22/2008 10:13:31 PM</pDate>
        '<pLayout>4patch</pLayout>
        '<pC>6</pC>
        '<pL>6</pL>
        '<cWidth>56</cWidth>
        '<cHeight>18</cHeight>
        '<cGap>3</cGap>
        '<cRows>12</cRows>
        '<cCols>4</cCols>
        '<cCell>
        '	<cName>color0</cName>
        '	<cIsLocked>0</cIsLocked>
        '	<cColor>
        '		<cR>72</cR>
        '		<cG>53</cG>
        '		<cB>35</cB>
        '		<cHEX>483523</cHEX>
        '	</cColor>
        '</cCell>
        '</palette>

        Try
            'open XML
            Dim xR As New Xml.XmlDocument
            xR.Load(FileName)

            'as soon as one balks - fails returns Nothing - causing
            'Document to be loaded as old format pPC
            Dim pVersion, pName, pAuthor, pR, pG, pB, pHEX, pTags, pDate, pLayout, pC, pL, cWidth, cHeight, cGap, cRows, cCols As String
            pVersion = xR.GetElementsByTagName("pVersion").Item(0).InnerText
            pName = xR.GetElementsByTagName("pName").Item(0).InnerText
            pAuthor = xR.GetElementsByTagName("pAuthor").Item(0).InnerText
            pR = xR.GetElementsByTagName("pR").Item(0).InnerText
            pG = xR.GetElementsByTagName("pG").Item(0).InnerText
            pB = xR.GetElementsByTagName("pB").Item(0).InnerText
            pHEX = xR.GetElementsByTagName("pHEX").Item(0).InnerText
            pTags = xR.GetElementsByTagName("pTags").Item(0).InnerText
            pDate = xR.GetElementsByTagName("pDate").Item(0).InnerText
            pLayout = xR.GetElementsByTagName("pLayout").Item(0).InnerText
            pC = xR.GetElementsByTagName("pC").Item(0).InnerText
            pL = xR.GetElementsByTagName("pL").Item(0).InnerText
            cWidth = xR.GetElementsByTagName("cWidth").Item(0).InnerText
            cHeight = xR.GetElementsByTagName("cHeight").Item(0).InnerText
            cGap = xR.GetElementsByTagName("cGap").Item(0).InnerText
            cRows = xR.GetElementsByTagName("cRows").Item(0).InnerText
            cCols = xR.GetElementsByTagName("cCols").Item(0).InnerText

            'get all the cells
            Dim cNames, cIsLockeds, cRs, cGs, cBs, cHEXs As Xml.XmlNodeList
            cNames = xR.GetElementsByTagName("cName")
            cIsLockeds = xR.GetElementsByTagName("cIsLocked")
            cRs = xR.GetElementsByTagName("cR")
            cGs = xR.GetElementsByTagName("cG")
            cBs = xR.GetElementsByTagName("cB")
            cHEXs = xR.GetElementsByTagName("cHEX")

            'setup Hashes
            Dim htColors As New Hashtable
            Dim htIsLocked As New Hashtable
            'add cell colors to htColors and htIsLocked
            Dim indx As Integer
            ' The cell count comes from the number of cName elements. The R, G, B and cIsLocked
            ' lists are read by the same position. If any list is shorter, Item returns Nothing
            ' and the exception makes this function return Nothing.
            For indx = 0 To cNames.Count - 1
                htColors.Add(indx, System.Drawing.Color.FromArgb(CByte(cRs.Item(indx).InnerText), CByte(cGs.Item(indx).InnerText), CByte(cBs.Item(indx).InnerText)))
                htIsLocked.Add(indx, CBool(cIsLockeds.Item(indx).InnerText))
            Next

            Dim newPCN As PaletteControl_new
            ' The comparison is case-sensitive and must match the strings SaveAs writes for each
            ' style.
            Select Case pLayout
                'MxN, 16patch, 4patch
                Case "MxN"
                    newPCN = New PaletteControl_new(htColors, htIsLocked, Color.FromArgb(CByte(pR), CByte(pG), CByte(pB)), False, PaletteControl_new.pStyle.MxN, CInt(cRows), CInt(cCols), CInt(cWidth), CInt(cHeight), CInt(cGap), CInt(pC), CInt(pL))
                Case "16patch"
                    newPCN = New PaletteControl_new(htColors, htIsLocked, Color.FromArgb(CByte(pR), CByte(pG), CByte(pB)), False, PaletteControl_new.pStyle.patch16, CInt(cRows), CInt(cCols), CInt(cWidth), CInt(cHeight), CInt(cGap), CInt(pC), CInt(pL))
                Case "4patch"
                    newPCN = New PaletteControl_new(htColors, htIsLocked, Color.FromArgb(CByte(pR), CByte(pG), CByte(pB)), False, PaletteControl_new.pStyle.patch4, CInt(cRows), CInt(cCols), CInt(cWidth), CInt(cHeight), CInt(cGap), CInt(pC), CInt(pL))
                Case Else
                    Throw New Exception("Unknown pLayout " & pLayout)
            End Select

            Return newPCN

        Catch exc As Exception
            ' Any failure (not XML, missing tag, bad number, unknown layout) returns Nothing
            ' rather than throwing. Load relies on this to fall back to the old format.
            Return Nothing
        End Try
    End Function

    Friend Sub savePalToGIMP(ByVal rgbColorsList As ArrayList, ByVal fileName As String, ByVal authorName As String, ByVal paletteName As String)

        Dim s, R, G, B, z, d As String
        d = vbTab
        z = vbLf

        Dim sw As StreamWriter = Nothing
        'attempt to write out a gimp palette
        Try
            'create a cross-platform Gimp palette (.gpl) file

            'write header
            'assuming file is GIMP Palette not a Gimp Color Map
            s = "GIMP Palette" & z
            ' paletteName is "" when called from SaveAs, giving an empty Name field.
            s &= "Name: " & paletteName & z
            'leave out columns field as it defaults to 16
            s &= "# Palette By " & authorName & z
            s &= "# Exported from " & _ProgName & " v" & _ProgVersion & z
            'Start color writing loop
            For n As Integer = 0 To rgbColorsList.Count - 1
                'output a line per color
                R = CType(rgbColorsList.Item(n), Color).R.ToString
                G = CType(rgbColorsList.Item(n), Color).G.ToString
                B = CType(rgbColorsList.Item(n), Color).B.ToString
                'adjust string length to 3 chars.
                If R.Length = 1 Then
                    ' The numbers are right-aligned to width 3, e.g. 7 becomes "  7" and 42
                    ' becomes " 42".
                    R = "  " & R
                ElseIf R.Length = 2 Then
                    R = " " & R
                End If
                If G.Length = 1 Then
                    G = "  " & G
                ElseIf G.Length = 2 Then
                    G = " " & G
                End If
                If B.Length = 1 Then
                    B = "  " & B
                ElseIf B.Length = 2 Then
                    B = " " & B
                End If
                ' Each line is the three values, a tab, then an index-based name, e.g. " 72  53
                ' 35<TAB>Color0".
                s &= R & " " & G & " " & B & d & "Color" & n & z
            Next
            sw = New StreamWriter(fileName)
            With sw
                .Write(s)
                .Close()
            End With

        Catch ex As Exception
            Throw New Exception("[Error Saving Palette to GIMP]" & vbCr & ex.ToString)
        End Try
    End Sub

    Friend Sub SavePaltoACO(ByVal rgbColorsList As ArrayList, ByVal ColorNamesList As ArrayList, ByVal fileName As String)
        'ACO version1 is same as ACF
        'ACO version2 = ver1 plus Color BGR name (Unicode zero terminated string)

        Dim oneByte As Short

        'open file
        Dim OutputFileNumber As Integer
        OutputFileNumber = FreeFile()
        IO.File.Delete(fileName)
        FileOpen(OutputFileNumber, fileName, OpenMode.Binary)

        'create Unicode string encoder
        Dim myEncoder As Encoding = Encoding.BigEndianUnicode

        'BIG Ending

        'write either a 1 or 2 or.... (version tag)
        Dim VersionNum As Integer = 1
        FilePut(OutputFileNumber, FlipWord(VersionNum))
        '00 01

        'write number of Colors
        Dim NumColors As Integer = rgbColorsList.Count
        FilePut(OutputFileNumber, FlipWord(NumColors))
        '00 03

        Dim i As Integer
        For i = 0 To NumColors - 1
            'for every color write 10 bytes
            oneByte = 0
            ' Zero word written before the three channel words, and the zero word after them fills
            ' the fourth channel slot, giving 10 bytes per color.
            FilePut(OutputFileNumber, oneByte)
            '00 00[8]

            'each byte doubles as follows(Big End):
            'ff 33 ff 44 ff 55

            oneByte = CType(rgbColorsList.Item(i), Color).R
            ' The byte is repeated into both halves, e.g. 33h becomes 3333h. The value is
            ' byte-symmetric, so FilePut's little-endian order gives the same bytes as big-endian.
            FilePut(OutputFileNumber, CType((oneByte << 8) Or oneByte, Int16))
            oneByte = CType(rgbColorsList.Item(i), Color).G
            FilePut(OutputFileNumber, CType((oneByte << 8) Or oneByte, Int16))
            oneByte = CType(rgbColorsList.Item(i), Color).B
            FilePut(OutputFileNumber, CType((oneByte << 8) Or oneByte, Int16))

            oneByte = 0
            FilePut(OutputFileNumber, oneByte)
            '00 00[8]
        Next

        'write version 2 section: version tag and number of Colors again
        VersionNum = 2
        FilePut(OutputFileNumber, FlipWord(VersionNum))
        FilePut(OutputFileNumber, FlipWord(NumColors))

        For i = 0 To NumColors - 1
            'for every color write 10 bytes
            oneByte = 0
            FilePut(OutputFileNumber, oneByte)
            '00 00[8]

            'each byte doubles as follows(Big End):
            'ff 33 ff 44 ff 55

            oneByte = CType(rgbColorsList.Item(i), Color).R
            FilePut(OutputFileNumber, CType((oneByte << 8) Or oneByte, Int16))
            oneByte = CType(rgbColorsList.Item(i), Color).G
            FilePut(OutputFileNumber, CType((oneByte << 8) Or oneByte, Int16))
            oneByte = CType(rgbColorsList.Item(i), Color).B
            FilePut(OutputFileNumber, CType((oneByte << 8) Or oneByte, Int16))

            'Version2 adds to the end
            'of each Color entry in the file: 
            'a zero word (00 00) 
            'and the Color name

            oneByte = 0
            FilePut(OutputFileNumber, oneByte)
            ' This second zero word, followed by the 16-bit length below, makes a four-byte
            ' big-endian character count.
            FilePut(OutputFileNumber, oneByte)
            '00 00[8]
            '00 00

            If Not ColorNamesList Is Nothing Then
                'write Color Names string
                Dim s As String
                Dim aStr() As Char
                If i >= ColorNamesList.Count Then
                    s = "Color" & i
                    aStr = s.ToString.ToCharArray
                    ' The count includes the terminating zero word written after the name.
                    ' Example: "Color3" is written as 7, then 12 bytes of UTF-16, then 00 00.
                    FilePut(OutputFileNumber, FlipWord(s.ToString.Length + 1))
                Else
                    aStr = ColorNamesList.Item(i).ToString.ToCharArray
                    FilePut(OutputFileNumber, FlipWord(ColorNamesList.Item(i).ToString.Length + 1))
                End If
                ' ArrayIsDynamic False writes only the raw bytes, with no array descriptor.
                ' BigEndianUnicode gives two bytes per char.
                FilePut(OutputFileNumber, myEncoder.GetBytes(aStr), -1, False, False)
            Else
                'write Color Names string
                Dim s As String
                Dim aStr() As Char
                s = "Color" & i
                aStr = s.ToString.ToCharArray
                FilePut(OutputFileNumber, FlipWord(s.ToString.Length + 1))

                FilePut(OutputFileNumber, myEncoder.GetBytes(aStr), -1, False, False)
            End If


            ' Zero terminator counted in the name length above.
            oneByte = 0
            FilePut(OutputFileNumber, oneByte)
        Next


        FileClose(OutputFileNumber)

    End Sub

    Friend Function FlipWord(ByVal inWord As Integer) As Int16
        Dim z As Int16
        ' The two low bytes are swapped and read back as an Int16, so 128 or more keeps its top
        ' bit. FilePut writes shorts low byte first, so swapping here gives big-endian bytes on
        ' disk. Example: 3 becomes &H0300, written as 00 03.
        z = BitConverter.ToInt16(BitConverter.GetBytes((inWord And &HFF) << 8 Or ((inWord And &HFF00) >> 8)), 0)
        Return z
    End Function

    Friend Sub SavePalToASE(ByVal colors As ArrayList, ByVal Filename As String)
        Try
            'open Filename
            Dim fs As New FileStream(Filename, FileMode.Create)

            'prep headers
            Dim aryASE(3) As Byte 'ASE Header 'ASEF' filetype tag
            aryASE(0) = 65 '41h = "A"
            aryASE(1) = 83 '53h = "S"
            aryASE(2) = 69 '45h = "E"
            aryASE(3) = 70 '46h = "F"
            Dim aryFileVersion(4) As Byte 'File Format Major/Minor bytes
            aryFileVersion(0) = 0
            aryFileVersion(1) = 1 'major vers
            aryFileVersion(2) = 0
            aryFileVersion(3) = 0 'minor vers
            aryFileVersion(4) = 0 'hi end #colors
            Dim aryClrBlk(4) As Byte 'Color Block Header
            'assumes color block type "Normal Color" = 0x01 (rendering intent not given)
            aryClrBlk(0) = 22
            aryClrBlk(1) = 0
            aryClrBlk(2) = 1
            aryClrBlk(3) = 0
            aryClrBlk(4) = 0
            Dim aryStringNotZ(3) As Byte 'Color String Block Header
            'assumes color Name is same for all colors 'RGB '
            aryStringNotZ(0) = 82 '52h = "R" 
            aryStringNotZ(1) = 71 '47h = "G"
            aryStringNotZ(2) = 66 '42h = "B"
            aryStringNotZ(3) = 32 '20h = " "
            Dim aryClpStr(1) As Byte 'Color String Block Trailer
            aryClpStr(0) = 0
            aryClpStr(1) = 0

            'write headers
            fs.Write(aryASE, 0, 4) 'ASE Header 'ASEF' filetype tag
            fs.Write(aryFileVersion, 0, 5) 'File Format Major/Minor bytes
            fs.WriteByte(0)
            fs.WriteByte(0)
            ' The block count is four big-endian bytes: the last zero of aryFileVersion, two zero
            ' bytes and this byte. CByte throws OverflowException above 255, so larger palettes
            ' fail here and are rethrown as the wrapped error below.
            fs.WriteByte(CByte(colors.Count)) 'hi end number of colors/swatches

            'write out a color entry for each Color
            For n As Integer = 0 To colors.Count - 1
                'start of Swatch 1
                Dim rgbColor As Color = CType(colors(n), Color)
                'Color Block Header
                fs.Write(aryFileVersion, 0, 5) '0001 0000 00
                fs.Write(aryClrBlk, 0, 5) '0001 'C of Block 0000 OfCBl (continue)
                fs.Write(aryStringNotZ, 0, 4)
                'Color String
                fs.Write(_ASEbytes(rgbColor.R), 0, 4)
                fs.Write(_ASEbytes(rgbColor.G), 0, 4)
                fs.Write(_ASEbytes(rgbColor.B), 0, 4)
                ' (0000 0000 0000)
                'Color String Block Trailer
                fs.Write(aryClpStr, 0, 2)
            Next

            'close stream
            fs.Close()

        Catch exc As Exception
            Throw New Exception("[FileIO Error] Unable to write to ASE format." & vbCr & exc.ToString)
        End Try
    End Sub

    Friend Sub SaveToImage(ByVal Palette As PaletteControl_new, ByVal out As String, ByVal format As System.Drawing.Imaging.ImageFormat)
        'get Palette graphic
        Dim img As Graphics
        Dim bmp As Bitmap
        'paint to bmp
        bmp = New Bitmap(Palette.ClientRectangle.Width, Palette.ClientRectangle.Height)
        img = Graphics.FromImage(bmp)

        'draw this Palette to the Image
        Palette.Repaint(img, False, False)
        img.Dispose()
        'save off img
        bmp.Save(out, format)
        bmp.Dispose()
    End Sub


End Class
