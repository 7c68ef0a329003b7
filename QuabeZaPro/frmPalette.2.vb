Imports System.Drawing.Drawing2D
Partial Public Class frmPalette
    Inherits System.Windows.Forms.Form

End Class
