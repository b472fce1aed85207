''' <summary>
''' Holds no resources. Dispose(Boolean) only sets the flag, and derived classes override it to
''' release their own.
''' </summary>
Public Class ServerDispose : Implements IDisposable

#Region "Global"

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' The flag is set outside the check, so repeated Dispose calls do nothing more.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
