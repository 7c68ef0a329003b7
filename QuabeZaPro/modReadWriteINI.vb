' Saves the palette layout and several menu check states to a binary file in the program folder,
' and reads them back. Each setting is stored as a SettingRecord holding a name and an integer.
' WriteINIData opens the file and calls an overload that writes the records in a fixed order.
' ReadINIData reads records until end of file and sorts them by name: check states go straight to
' the menus, while layout values are gathered and applied together at the end. Both directions
' reuse the module-level iniRecord as their buffer. The public entry points catch every exception,
' so a missing or unreadable file never stops the form.
Imports LorvaFen
Imports LorvaFen.PaletteControl_new
Module modReadWriteINI

    Public confFilename As String = "Conf.ini"
    ''' <summary>
    ''' Built once when the module initialises, so later changes to confFilename do not change this
    ''' path.
    ''' </summary>
    Private fileFullName As String = Application.StartupPath & "\" & confFilename
    ''' <summary>
    ''' Records are written with FilePut and read back with FileGet into this same type, so its
    ''' fields must match between writing and reading.
    ''' </summary>
    Public Structure SettingRecord
        Dim Name As String
        Dim valueInt As Integer

    End Structure
    Private iniRecord As SettingRecord

    Public Sub WriteINIData(ByVal frm As Form, ByVal palette As PaletteControl_new)

        Try
            Dim fileNumber As Integer = FreeFile()
            FileOpen(fileNumber, fileFullName, OpenMode.Binary)

            ' The cast throws if the form is not a frmPalette, and that exception lands in the
            ' Catch below.
            WriteINIData(CType(frm, frmPalette), palette, fileNumber)

            FileClose(fileNumber)
        Catch ex As Exception
            ' Called with no arguments, FileClose closes every file opened with FileOpen;
            ' fileNumber is not in scope inside Catch.
            FileClose()
        End Try

    End Sub

    Public Sub WriteINIData(ByVal frm As frmPalette, ByVal palette As PaletteControl_new, ByVal fileNumber As Integer)

        With palette
            iniRecord.Name = "CustomRows"
            ' Each record is written right after its value is set, because iniRecord is
            ' overwritten for the next setting.
            iniRecord.valueInt = .Rows : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "CustomCols"
            iniRecord.valueInt = .Cols : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "CustomGap"
            iniRecord.valueInt = .cGap : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "CellWidth"
            iniRecord.valueInt = .cWidth : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "CellHeight"
            iniRecord.valueInt = .cHeight : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "DisplayRGB"
            ' Converting a Boolean to Int32 gives -1 for True and 0 for False; on reading, any
            ' nonzero value converts back to True.
            iniRecord.valueInt = CType(frm.menuShowRGB.Checked, Int32) : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "DisplayHEX"
            iniRecord.valueInt = CType(frm.menuShowHEX.Checked, Int32) : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "DisplayHSB"
            iniRecord.valueInt = CType(frm.menuShowHSB.Checked, Int32) : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "DisplayCMYK"
            iniRecord.valueInt = CType(frm.menuShowCMYK.Checked, Int32) : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "Layout"
            iniRecord.valueInt = .Style : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "AlwaysOnTop"
            iniRecord.valueInt = CType(frm.menuAlwaysOnTop.Checked, Int32) : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "AutoHide"
            iniRecord.valueInt = CType(frm.menuAutoHide.Checked, Int32) : FilePut(fileNumber, iniRecord)

        End With

        ' The two theme states are saved as separate flags rather than as one skin value.
        With palette
            iniRecord.Name = "ThemeStandard"
            iniRecord.valueInt = CType(frm.menuTheme_Standard.Checked, Int32) : FilePut(fileNumber, iniRecord)

            iniRecord.Name = "ThemeBlack"
            iniRecord.valueInt = CType(frm.menuTheme_Black.Checked, Int32) : FilePut(fileNumber, iniRecord)

        End With

    End Sub

    Public Sub ReadINIData(ByVal frm As frmPalette, ByVal palette As PaletteControl_new)

        Try
            ' Exceptions are swallowed, so menu changes made before a read failure stay in place.
            ReadINIData(frm, palette, fileFullName)
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' The fileFullName parameter hides the module field of the same name inside this method.
    ''' </summary>
    Public Sub ReadINIData(ByRef frm As frmPalette, ByRef palette As PaletteControl_new, ByVal fileFullName As String)

        Dim fileNumber As Integer = FreeFile()
        ' Dir gives back only the file name when the file exists, so the check below against
        ' confFilename skips reading when no settings file is present.
        Dim fileName As String = Dir(fileFullName)

        ' Layout values stay at 0 if their records are missing, and all of them are applied
        ' together in one SetPaletteStyle call after the loop.
        Dim customCellGap, customRows, customCols, customCellWidth, customCellHeight As Integer
        Dim customStyle As PaletteControl_new.pStyle

        If fileName = confFilename Then

            FileOpen(fileNumber, fileFullName, OpenMode.Binary)

            While Not EOF(fileNumber)

                ' Each read overwrites the shared iniRecord before its name is examined.
                FileGet(fileNumber, iniRecord)
                Console.WriteLine(iniRecord.Name & ": " & CStr(iniRecord.valueInt))

                ' Unknown names are ignored; if a name appears twice, the later record wins.
                Select Case iniRecord.Name
                    Case "CustomRows" : customRows = iniRecord.valueInt
                    Case "CustomCols" : customCols = iniRecord.valueInt
                    Case "CustomGap" : customCellGap = iniRecord.valueInt
                    Case "CellWidth" : customCellWidth = iniRecord.valueInt
                    Case "CellHeight" : customCellHeight = iniRecord.valueInt

                    ' The integer is converted to Boolean implicitly: 0 gives False and any other
                    ' value gives True.
                    Case "DisplayRGB" : frm.menuShowRGB.Checked = iniRecord.valueInt
                    Case "DisplayHEX" : frm.menuShowHEX.Checked = iniRecord.valueInt
                    Case "DisplayHSB" : frm.menuShowHSB.Checked = iniRecord.valueInt
                    Case "DisplayCMYK" : frm.menuShowCMYK.Checked = iniRecord.valueInt

                    ' The stored integer becomes a pStyle member by implicit conversion.
                    Case "Layout" : customStyle = iniRecord.valueInt
                    Case "AlwaysOnTop" : frm.menuAlwaysOnTop.Checked = iniRecord.valueInt
                    Case "AutoHide" : frm.menuAutoHide.Checked = iniRecord.valueInt

                    Case "ThemeStandard" : frm.menuTheme_Standard.Checked = iniRecord.valueInt
                    Case "ThemeBlack" : frm.menuTheme_Black.Checked = iniRecord.valueInt

                End Select

            End While

            'Other palette settings
            palette.SetPaletteStyle(customStyle, customRows, customCols, customCellWidth, customCellHeight, customCellGap)

            FileClose(fileNumber)
        End If
    End Sub

End Module
