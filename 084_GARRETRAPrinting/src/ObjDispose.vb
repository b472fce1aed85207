''' <summary>
''' Base of the printing data builders (GetData): lets a caller end one with Using or Dispose.
''' The builders hold no open resources of their own (each query's adapter is disposed where it
''' is used), so disposing only tells the garbage collector there is nothing left to finalize.
''' </summary>
Public Class ObjDispose
    Implements IDisposable

    Private _disposed As Boolean = False

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        _disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
