' Reports a caught exception to the user in one OK-only exclamation message box, titled with the
' application's title.
Partial Public Class PaymentAdvfrm
    Inherits System.Windows.Forms.Form

    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        Dim MsgString As String = ""
        MsgString = "An exception was encountered." & vbCrLf
        MsgString = MsgString & "Please contact the Software Vendor to inform about this exception." & vbCrLf
        MsgString = MsgString & "Sorry for the inconvenience." & vbCrLf & vbCrLf
        ' The caller's location text goes in brackets on this line, and the raw error message
        ' follows as the final line.
        MsgString = MsgString & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf
        MsgString = MsgString & ErrMsg
        MessageBox.Show(MsgString, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

End Class
