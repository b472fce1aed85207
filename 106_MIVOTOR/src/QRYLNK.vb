''' <summary>
''' Wires a handler to the inherited Load event; the handler runs no statements.
''' </summary>
Public Class QRYLNK
    Private Sub BindForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
