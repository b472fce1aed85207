Public Class CryptFileDispose
    Implements IDisposable

    ' To detect redundant calls
    Private disposedValue As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    ' IDisposable
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    ' Ne pas modifier ou ajouter de fonctions Overridable a ces methodes.
    ' Placez le code de nettoyage dans Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
