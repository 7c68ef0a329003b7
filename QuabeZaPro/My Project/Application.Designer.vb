Namespace My
    ''' <summary>
    ''' Starts the program with frmPalette, whose parameterless New shows the licence screen. It ends
    ''' when every form has closed, since swatches and new palette windows may outlive the first.
    ''' </summary>
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.QuabeZa_Pro.My.Forms.frmPalette
        End Sub
    End Class
End Namespace
