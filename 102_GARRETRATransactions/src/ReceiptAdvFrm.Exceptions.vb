' Shows unexpected errors on the receipt form to the user in one message box, naming where the
' error arose.
Option Strict Off
Option Explicit On

Partial Public Class ReceiptAdvFrm

    Inherits System.Windows.Forms.Form

#Region "Form WIndows Generated Code"

#End Region

    '**************************************************SUBROUTINES*****************************************************

#Region "Exceptions"

    ''' <summary>
    ''' Only displays the message and neither logs nor rethrows it, so the caller carries on once
    ''' the user clicks OK.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, _
                           ByVal ErrGeneratedIN As String)
        ' The location label appears in square brackets above the raw error text.
        MessageBox.Show("An exception was encountered." & vbCrLf & _
                        "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                        "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                        (ErrMsg), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#End Region

End Class
