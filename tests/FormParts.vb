Imports QuabeZa_Pro

''' <summary>
''' Test helper: finds the parts of a palette window by name and sends them the events that a
''' user's mouse and keys make.
''' </summary>
Public Module FormParts
    Public Function Part(Of T As Control)(ByVal form As Control, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Single(Function(c) Not InsidePalette(c, form)), T)
    End Function

    Private Function InsidePalette(ByVal c As Control, ByVal form As Control) As Boolean
        Dim parent As Control = c.Parent
        While parent IsNot form
            If TypeOf parent Is LorvaFen.PaletteControl_new Then Return True
            parent = parent.Parent
        End While
        Return False
    End Function

    Public Function Palette(ByVal form As frmPalette) As LorvaFen.PaletteControl_new
        Return Part(Of Panel)(form, "pnWhite").Controls.OfType(Of LorvaFen.PaletteControl_new).Single
    End Function

    Public Function MenuItem(ByVal form As frmPalette, ByVal name As String) As ToolStripMenuItem
        Return Items(Part(Of MenuStrip)(form, "menuMain").Items).Single(Function(i) i.Name = name)
    End Function

    Public Function ContextItem(ByVal palette As LorvaFen.PaletteControl_new, ByVal name As String) As ToolStripMenuItem
        Return Items(palette.ContextMenuStrip.Items).Single(Function(i) i.Name = name)
    End Function

    Private Function Items(ByVal list As ToolStripItemCollection) As IEnumerable(Of ToolStripMenuItem)
        Dim menus = list.OfType(Of ToolStripMenuItem)
        Return menus.Concat(menus.SelectMany(Function(m) Items(m.DropDownItems)))
    End Function

    Public Sub Raise(ByVal target As Control, ByVal handler As String, ByVal e As EventArgs)
        target.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Public Sub Press(ByVal target As Control, ByVal keys As Keys)
        Raise(target, "OnKeyDown", New KeyEventArgs(keys))
    End Sub

    Public Function Centre(ByVal palette As LorvaFen.PaletteControl_new, ByVal index As Integer) As Point
        Dim r As Rectangle = palette.Rect(index)
        Return New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    Public Sub Click(ByVal palette As Control, ByVal at As Point, Optional ByVal release As Point? = Nothing)
        Raise(palette, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0))
        Dim up As Point = If(release, at)
        Raise(palette, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, up.X, up.Y, 0))
    End Sub

    ''' <summary>Runs xdotool as a user's hands on the screen, pumping the window's events meanwhile.</summary>
    Public Sub Xdotool(ByVal args As String)
        Dim p As Process = Process.Start("xdotool", args)
        While Not p.HasExited
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Settle()
    End Sub

    Public Sub Settle()
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>
    ''' The Windows principal that My.Application's start gives the program, which the licence's
    ''' registry writes ask for; the test runner's thread would otherwise have none.
    ''' </summary>
    Public Sub RunAsTheProgram()
        Threading.Thread.CurrentPrincipal = New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent())
    End Sub

    ''' <summary>Opens a palette window behind the licence; a message box on the way fails the test.</summary>
    Public Function OpenWindow() As frmPalette
        RunAsTheProgram()
        Dim window As frmPalette = Nothing
        Dim shown = Dialogs.Dismiss(Sub()
                                        window = New frmPalette(False)
                                        window.Show()
                                        Settle()
                                    End Sub)
        Assert.Equal(New String() {}, shown.ToArray)
        Return window
    End Function

    ''' <summary>
    ''' Disposes a window with the dialogs that it owns, then lets the finalizers run. Left to the
    ''' end of the run, Mono finalizes owned dialogs after their owner's fonts, and flushes the
    ''' licence's registry keys from two threads at once; both are reported as crashes.
    ''' </summary>
    Public Sub Shut(ByVal form As Form)
        For Each owned As Form In form.OwnedForms
            owned.Dispose()
        Next
        form.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Function Argbs(ByVal colours As ArrayList) As Integer()
        Return colours.Cast(Of Color).Select(Function(c) c.ToArgb).ToArray
    End Function
End Module

''' <summary>Test helper: answers a file dialog as a user does, with a file name and a file type.</summary>
Public Module FileDialogs
    Public Function Choose(ByVal path As String, Optional ByVal filterIndex As Integer = 0) As Action(Of Form)
        Return Sub(f)
                   Dim boxes = f.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType Is GetType(ComboBox)).ToList
                   boxes(0).SelectedIndex = filterIndex
                   boxes(1).Text = path
                   f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function
End Module

''' <summary>Test helper: the settings files that a closed palette window leaves beside the program.</summary>
Public Module Settings
    Public ReadOnly ConfFile As String = IO.Path.Combine(Application.StartupPath, "Conf.ini")
    Public ReadOnly ColourFile As String = IO.Path.Combine(Application.StartupPath, "color.txt")

    Public Sub Forget()
        IO.File.Delete(ConfFile)
        IO.File.Delete(ColourFile)
    End Sub

    ''' <summary>Sets the arguments that My.Application hands the palette window.</summary>
    Public Sub CommandLine(ByVal ParamArray args As String())
        Dim app = GetType(frmPalette).Assembly.GetType("QuabeZa_Pro.My.MyProject").GetProperty("Application", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        GetType(Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)(args))
    End Sub
End Module
