''' <summary>
''' Base of ControlBindings: gives every ControlBindings the disposable pattern, as DtaSaverDispose
''' does for DataSaver, so callers can hold one in a Using block.
''' </summary>
Public Class CtrlBindDispose
    Implements IDisposable
    Private disposedValue As Boolean = False
    Sub New()
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
