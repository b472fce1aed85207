' Reports an exception to the user in a modal warning box, titled with the application's title,
' that asks them to contact the vendor.
Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ErrGeneratedIN is shown in brackets above ErrMsg; the call waits until OK is clicked and
    ''' does not log or rethrow anything.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbNewLine & vbNewLine & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

End Class
