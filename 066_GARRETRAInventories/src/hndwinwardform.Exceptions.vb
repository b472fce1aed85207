' Reports an exception to the user in a modal exclamation message box titled with the
' application's title, showing where the error arose and its message.
Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        ' ErrGeneratedIN goes in brackets on the description line and ErrMsg follows on the next
        ' line; the call blocks until OK is clicked.
        MessageBox.Show("An exception was encountered." & vbCrLf & _
                        "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                        "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                        ErrMsg, _
                        My.Application.Info.Title, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation)
    End Sub
End Class
