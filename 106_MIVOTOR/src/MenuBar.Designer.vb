Partial Class MenuBar
    Inherits System.Windows.Forms.MenuStrip

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Required by the Windows.Forms Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        'CODEGEN: This method call is required by the Windows.Forms Form Designer. Do not change this method contents using Code Editor.

    End Sub

End Class
