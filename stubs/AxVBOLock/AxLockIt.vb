''' <summary>
''' Stand-in for the VBOLock trial-licence ActiveX control, which can't be had here. It makes no
''' licence file, so the trial status is always 0 (licence file not found) with 0 days left. The
''' setup calls take their arguments and do nothing else.
''' </summary>
Public Class AxLockIt
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize

    Public Property OcxState As System.Windows.Forms.AxHost.State
    Public Property Hidden As Boolean

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Public Sub SetPath(ByVal path As String)
    End Sub
    Public Sub AntiDump()
    End Sub
    Public Sub EnhSoftIce()
    End Sub
    Public Sub AntiCode(ByVal enabled As Boolean)
    End Sub
    Public Sub Events(ByVal enabled As Boolean)
    End Sub
    Public Sub UseBios(ByVal mode As Integer)
    End Sub
    Public Sub SetOrderButton(ByVal mode As Integer)
    End Sub

    Public Function GetTrialStatus() As Integer
        Return 0
    End Function
    Public Function DaysRemaining() As Integer
        Return 0
    End Function
End Class
