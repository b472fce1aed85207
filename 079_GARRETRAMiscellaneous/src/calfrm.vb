' Shows a calculator window owned by a parent form; the close button, or Escape, copies the
' numeric value of the calcs text to the clipboard before the form closes and disposes itself.
Imports System.Windows.Forms
Public Class calfrm

    Public Enum CalEnum
        calc
        datecalc
    End Enum

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub ShowMeNow(parant As Form)
        Me.Text = "Calculator"
        Me.Show(parant)
    End Sub
    Private Sub calfrm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub calfrm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through the button's click handler, so it copies the value exactly as a
            ' click does.
            Me.btn_close.PerformClick()
        End If
    End Sub
    Private Sub calfrm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub btn_close_Click(sender As System.Object, e As System.EventArgs) Handles btn_close.Click
        ' Val reads only the leading number, so "12.5abc" copies 12.5, and text with no leading
        ' number copies 0.
        Clipboard.SetText(Val(calcs.Text), TextDataFormat.Text)
        Me.Close()
    End Sub
End Class
