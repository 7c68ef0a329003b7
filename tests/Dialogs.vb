''' <summary>
''' Test helper: runs an action and closes every message box or dialog that it opens, keeping the
''' message texts, so that tests under Xvfb never wait on a click. An answer, where given, handles
''' each dialog in place of closing it.
''' </summary>
Public Module Dialogs
    Public Function Dismiss(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If known.Contains(f) OrElse Not f.Modal Then Continue For
                                   texts.Add(MessageText(f))
                                   known.Add(f)
                                   If answer Is Nothing Then f.Close() Else answer(f)
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
        Return texts
    End Function

    ''' <summary>The text of Mono's message box, or the caption of any other dialog.</summary>
    Public Function MessageText(ByVal f As Form) As String
        Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function
End Module
