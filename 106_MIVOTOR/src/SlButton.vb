' Gives the control a Verdana 8.25 point font when constructed and signals focus by color: its
' text turns red when focus enters and black when it leaves.
Imports System
Imports System.Drawing
Imports System.Windows.Forms


Public Class SlButton

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()
        Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

    End Sub

    Private Sub SlButton_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Enter
        Me.ForeColor = Color.Red

    End Sub

    ''' <summary>
    ''' Always resets to black, so any other ForeColor set beforehand does not return after the
    ''' first focus change.
    ''' </summary>
    Private Sub SlButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Leave
        Me.ForeColor = Color.Black
    End Sub

End Class
