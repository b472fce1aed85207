''' <summary>
''' The column checker the entry screens keep for their grids. The screens create it with the form
''' and dispose it when they close; no screen calls anything else on it, and it holds nothing.
''' </summary>
Public Class CheckColumn
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

End Class
