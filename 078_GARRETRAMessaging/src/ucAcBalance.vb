Public Class ucAcBalance
    Private Shared _instance As ucAcBalance
    ''' <summary>
    ''' Created on first access, then the same panel is returned to every caller until it is disposed.
    ''' </summary>
    Public Shared ReadOnly Property instance As ucAcBalance
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New ucAcBalance
            Return _instance
        End Get
    End Property

    Private Sub ucAcBalance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
